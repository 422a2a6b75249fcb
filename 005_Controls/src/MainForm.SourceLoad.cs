using System;
using System.IO;
using System.Windows.Forms;
using Microsoft.Win32;
using System.Security.Principal;
public sealed partial class MainForm : Form
{
	/// <summary>
	/// Applies the interface language picked in aud: reads that language file into amz, or restores
	/// the built-in text, then pushes amz strings onto every control. aud stays disabled and the
	/// wait cursor shows until all controls are updated.
	/// </summary>
	private void HandleLoadClick(object a, EventArgs b)
	{
		this.aud.Enabled = false;
		this.Cursor = Cursors.WaitCursor;
		Application.DoEvents();
		// Resets the string table before any override, so keys a language file leaves out keep
		// their built-in text and nothing remains from a language loaded earlier.
		this.InitializeStringTable();
		if (!this.aud.Text.Equals(this.anp))
		{
			string text = (string)this.arf[this.aud.Text];
			// When the mapped file is missing, no language lines are read and the built-in strings
			// stay in effect.
			if (File.Exists(text))
			{
				string pattern = StringLookup.btg(-1445385925);
				string pattern2 = StringLookup.btg(-1445385941);
				string pattern3 = StringLookup.btg(-1445385957);
				string value = string.Empty;
				string pattern4 = StringLookup.btg(-1445459831);
				string pattern5 = StringLookup.btg(-1445385974);
				string pattern6 = StringLookup.btg(-1445385869);
				// anc starts from amz[1387], so a file that has no pattern3 line still leaves anc
				// set.
				this.anc = this.amz[1387];
				// The reader is built with the encoding chosen by DetectEncoding for this file. The finally
				// below disposes it, which also closes the file, even when reading throws.
				TextReader textReader = new StreamReader(new FileStream(text, FileMode.Open, FileAccess.Read), DetectEncoding(text));
				try
				{
					while ((text = textReader.ReadLine()) != null)
					{
						text = text.Trim();
						// Lines shorter than 7 characters, lines that start with the marker
						// string, and lines with no equalsSign separator are skipped. Only the first equalsSign
						// splits the line, so the value may itself contain equalsSign.
						if (text.Length >= 7 && !text.StartsWith(StringLookup.btg(-1445237342)) && text.IndexOf(equalsSign) != -1)
						{
							string text2 = text.Substring(text.IndexOf(equalsSign) + 1).Trim();
							// Surrounding quotes are removed, and '|' in the value becomes a line
							// break.
							string text3 = text2.Trim(new char[]
							{
								'"'
							}).Replace('|', '\n');
							// These three keys are tested before the numbered keys, so a line
							// starting with one of them never reaches the index loop.
							if (text.StartsWith(pattern))
							{
								this.amz[416] = text3;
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
										this.amz[417] = text3;
									}
									else
									{
										// Keys carry a prefix chosen by index width, so the number
										// after the prefix always pairs with one prefix: pattern6
										// below 10, pattern5 below 100, pattern4 from 100 on. Any
										// line that matches no key is ignored, and its amz entry
										// keeps its earlier value.
										for (int i = 0; i < this.amz.Length; i++)
										{
											// Example: index 7 gives pattern6 + "7", index 42
											// gives pattern5 + "42", index 1387 gives pattern4 +
											// "1387".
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
												this.amz[i] = text3;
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
			this.amz[416] = StringLookup.btg(-1445385883);
			this.amz[417] = string.Empty;
			this.anc = this.avv.Text;
		}
		// Runs after amz is final on both paths, so any tables built from it use the chosen
		// language.
		this.LoadLookupTables();
		// amz[30] is cleared after loading, so no language file can set it.
		this.amz[30] = string.Empty;
		AppInfo.b = this.amz[1];
		AppInfo.a = this.amz[2];
		AppInfo.c = this.amz[3];
		AppInfo.d = this.amz[4];
		AppInfo.f = this.amz[7];
		this.aus.b(this.amz[8]);
		this.aus.c(this.amz[9]);
		this.avx.Text = (this.atz.Text = this.amz[10]);
		// BeginUpdate/EndUpdate wrap the rebuild of the tree so it redraws once, not once per
		// node. The first node is added with empty text.
		this.bfq.BeginUpdate();
		this.bfq.Nodes.Clear();
		this.bfq.Nodes.Add(string.Empty);
		this.bfq.Nodes.Add(new LabelProvider(this.amz[1608]));
		this.bfq.Nodes.Add(new LabelProvider(this.amz[12]));
		this.bfq.Nodes.Add(new LabelProvider(this.amz[17]));
		this.bfq.Nodes.Add(new LabelProvider(this.amz[10]));
		this.bfq.Nodes.Add(new LabelProvider(this.amz[71]));
		this.bfq.Nodes.Add(new LabelProvider(this.amz[910]));
		this.bfq.EndUpdate();
		this.bde.Text = this.amz[1457];
		this.bdy.Text = (this.bes.Text = (this.azw.Text = (this.bdg.Text = this.amz[73])));
		this.bdf.Text = this.amz[1458];
		this.bdh.Text = this.amz[1459];
		this.bgo.Text = this.amz[1460];
		this.bdj.Text = this.amz[1461];
		this.bfw.Text = this.amz[1457];
		this.bfc.Text = this.amz[1462];
		this.bfk.Text = this.amz[1463];
		this.bfr.Text = this.amz[1464];
		this.bij.Text = this.amz[1654];
		this.bbu.Text = this.amz[1734];
		this.bcm.Text = (this.bev.Text = this.amz[597]);
		this.bgp.Items[0] = this.amz[1524];
		this.bgp.Items[1] = this.amz[1525];
		this.bgp.Items[2] = this.amz[1526];
		this.bgp.Items[3] = this.amz[1527];
		// Reassigning item texts keeps the item count but not a fixed choice, so each list gets a
		// set default index again.
		this.bgp.SelectedIndex = 2;
		this.bfh.Items[0] = this.amz[1468];
		this.bfh.Items[1] = this.amz[1469];
		this.bfh.Items[2] = this.amz[1470];
		this.bfh.Items[3] = this.amz[1466];
		this.bfh.Items[4] = this.amz[1471];
		this.bfh.Items[5] = this.amz[1467];
		this.bfh.SelectedIndex = 2;
		this.bfx.Text = this.amz[1492];
		this.bfp.Text = this.amz[1475];
		this.beg.Text = this.amz[1476];
		this.bie.Text = this.amz[62].TrimEnd(new char[]
		{
			':'
		});
		this.bed.Text = this.amz[1477];
		this.beq.Text = this.amz[1478];
		this.beh.Text = this.amz[62];
		this.bel.Text = this.amz[1479];
		this.big.Text = this.amz[65];
		this.bec.Text = this.amz[956];
		this.avy.Text = this.amz[11];
		this.bea.Text = this.amz[67];
		this.awj.Text = (this.auc.Text = (this.beb.Text = this.amz[12]));
		this.ats.Text = (this.avm.Text = (this.ayg.Text = this.amz[13]));
		this.avu.Text = this.amz[14];
		this.auf.b(this.amz[15]);
		this.auf.c(this.amz[16]);
		this.auv.b(this.aug.Text = this.amz[17]);
		this.avw.b(this.aui.Text = this.amz[19]);
		this.atv.b(this.auj.Text = this.amz[20]);
		this.aum.b(this.auq.Text = this.amz[21]);
		this.avb.b(this.auk.Text = this.amz[22]);
		this.avn.b(this.aul.Text = this.amz[23]);
		this.aut.b(this.avp.Text = this.amz[24]);
		// One string is assigned down the chain to four labels and then passed to ayp.b.
		this.ayp.b(this.ayo.Text = this.bcb.Text = this.bfm.Text = this.bep.Text = this.amz[1176]);
		this.baw.Text = this.amz[1226];
		this.bbw.Text = (this.bbz.Text = this.amz[211]);
		this.bbe.Text = this.amz[1255];
		this.bbf.Text = this.amz[1256];
		this.bab.Text = this.amz[1227];
		this.aut.c(this.amz[27]);
		this.auv.c(this.amz[28]);
		this.auw.Text = this.amz[29];
		this.auy.Text = space + this.amz[31] + space;
		this.awc.Text = this.amz[33];
		this.bdu.Text = this.amz[1303];
		this.bby.Text = this.amz[1391];
		this.bbx.Text = this.amz[1393];
		this.bce.Text = this.amz[1394];
		this.bcc.Text = this.amz[1395];
		this.atv.c(this.amz[35]);
		this.atx.Text = this.amz[36];
		this.auz.c(this.amz[38]);
		this.avw.c(this.amz[43]);
		this.azo.Text = this.amz[1198];
		this.bcq.Text = this.amz[793];
		this.bhh.Text = (this.bgi.Text = (this.ayr.Text = (this.atu.Text = this.amz[49])));
		this.atp.Text = this.amz[1305];
		this.bbg.Text = this.amz[1306];
		this.bbp.Text = this.amz[1384];
		this.bgn.Text = this.amz[1583];
		this.axc.Text = (this.bdk.Text = this.amz[1584]);
		this.bft.Text = this.amz[1735];
		this.bis.Text = this.amz[1737];
		this.bit.Text = this.amz[1738];
		this.bbl.Items[0].Text = this.amz[1307];
		this.ayb.Text = this.amz[51];
		this.bhb.Text = this.amz[367];
		this.azn.Text = this.amz[1197];
		this.aya.Text = this.amz[52];
		this.bfg.Text = this.amz[55];
		this.bew.Text = this.amz[58];
		this.avz.Text = this.amz[60];
		this.bdt.Text = this.amz[1373];
		this.atn.Text = this.amz[37];
		this.azp.Text = this.amz[64];
		this.azr.Text = this.amz[1202];
		this.ayh.Text = this.amz[1195];
		this.axw.Text = this.amz[66];
		this.azj.Text = this.amz[1196];
		this.bbs.Text = (this.aua.Text = this.amz[70]);
		this.azx.Text = (this.azu.Text = this.amz[72]);
		this.aue.Text = this.amz[74];
		this.auo.Text = this.amz[636];
		this.aum.c(this.amz[76]);
		this.avb.c(this.amz[77]);
		this.avc.b(this.amz[104]);
		this.avc.c(this.amz[105]);
		this.aub.Text = this.amz[107];
		this.aup.Text = this.amz[108];
		this.ayp.c(this.amz[1199]);
		this.bgf.Text = (this.bhn.Text = (this.bhs.Text = (this.bge.Text = this.amz[1426])));
		this.avd.Text = this.amz[109];
		this.ave.Text = this.amz[111];
		this.avf.Text = this.amz[112];
		this.bgx.Text = this.amz[1541];
		this.bho.Text = this.amz[1540];
		this.bhu.Text = this.amz[1539];
		this.bht.Text = this.amz[1538];
		this.bgt.Text = this.amz[1533];
		this.bhd.Text = this.amz[1531];
		this.bhf.Text = this.amz[48];
		this.bhi.Text = this.amz[1200];
		this.bhl.Text = this.amz[1523];
		this.bhj.Text = this.amz[1522];
		this.bhr.Text = this.amz[1529];
		this.bgs.Text = this.amz[524];
		this.bgw.Text = (this.aty.Text = this.amz[421]);
		this.avi.b(this.amz[425]);
		this.auu.Text = this.amz[436];
		this.bix.Text = (this.bib.Text = this.amz[462]);
		this.axb.Text = this.amz[463];
		this.axe.Text = this.amz[464];
		this.axd.Text = this.amz[465];
		this.avn.c(this.amz[470]);
		this.ata.Text = this.amz[63];
		this.bdm.Text = this.amz[1480];
		this.bdp.Text = this.amz[1481];
		this.bdn.Text = this.amz[953];
		this.bdo.Text = this.amz[1203];
		this.bdq.Text = this.amz[1482];
		this.bei.Text = this.amz[1483];
		this.bek.Text = this.amz[1484];
		this.ben.Text = (this.bdw.Text = (this.asy.Text = this.amz[543]));
		this.axv.Text = this.amz[544];
		this.asw.Text = this.amz[1141];
		this.atk.Text = this.amz[552];
		this.atj.Text = (this.ati.Text = space + this.amz[474] + space);
		this.atb.Text = this.amz[553];
		this.atd.Text = this.amz[554];
		this.ath.Text = this.amz[555];
		this.atf.Text = this.amz[556];
		this.awp.Text = this.amz[191];
		this.asg.Text = this.amz[583];
		this.bag.Text = this.amz[586];
		this.bah.Text = this.amz[587];
		this.bac.Text = this.amz[588];
		this.baf.Text = this.amz[454];
		this.bai.Text = this.amz[453];
		this.auz.b(this.auh.Text = this.amz[18]);
		this.baj.Text = (this.bhz.Text = (this.bap.Text = this.amz[593]));
		this.bak.Text = (this.bia.Text = (this.baq.Text = this.amz[594]));
		this.bad.Text = (this.bae.Text = this.amz[596]);
		this.bbm.Text = (this.bco.Text = (this.bfn.Text = this.amz[71]));
		this.bal.Text = (this.bar.Text = this.amz[608]);
		this.baa.Text = this.amz[609];
		this.aww.MenuItems[0].Text = this.amz[1390];
		this.aww.MenuItems[1].Text = this.amz[590];
		this.aww.MenuItems[2].Text = (this.bbv.Text = this.amz[591]);
		this.ase[0] = this.amz[1562];
		this.ase[1] = this.amz[1563];
		this.ase[2] = this.amz[1564];
		this.ase[3] = this.amz[1565];
		this.ase[4] = this.amz[1566];
		this.ase[5] = this.amz[1567];
		this.ase[6] = this.amz[1568];
		// Entries 7, 8 and 9 all use the same string.
		this.ase[7] = this.amz[1569];
		this.ase[8] = this.amz[1569];
		this.ase[9] = this.amz[1569];
		this.ase[10] = this.amz[1570];
		this.ase[11] = this.amz[1571];
		this.ase[12] = this.amz[1572];
		this.ase[13] = this.amz[1573];
		this.ase[14] = this.amz[1574];
		this.ase[15] = this.amz[1575];
		this.ase[16] = this.amz[1576];
		this.ase[17] = this.amz[1577];
		this.azs.Text = this.amz[589];
		this.azt.Text = this.amz[588];
		this.asm.Columns[0].Text = this.amz[628];
		this.aso.Text = this.amz[629];
		this.asl.b(this.amz[599]);
		this.asl.c(this.amz[630]);
		this.bhg.Text = (this.azy.Text = (this.azv.Text = this.amz[632]));
		this.ayu.Text = (this.ays.Text = this.amz[635]);
		this.bgj.Text = this.amz[379];
		this.ayw.Text = this.amz[636];
		this.ayx.Text = this.amz[637];
		this.asr.Text = this.amz[623];
		this.ass.Text = this.amz[622];
		this.ast.Text = this.amz[471];
		this.asu.Text = this.amz[549];
		this.bdz.Text = (this.bet.Text = (this.ayi.Text = this.amz[1192]));
		this.ban.Text = (this.bat.Text = this.amz[734]);
		this.bao.Text = (this.bau.Text = this.amz[735]);
		this.bcr.Text = this.amz[94];
		this.bcv.Text = this.amz[459];
		this.bcu.Text = this.amz[494];
		this.bcw.Text = this.amz[495];
		this.bcy.Text = this.amz[89];
		this.bdb.Text = this.amz[392];
		this.bdd.Text = this.amz[88];
		this.bcz.Text = this.amz[391];
		this.bcx.Text = (this.biv.Text = this.amz[634]);
		this.bdc.Text = this.amz[800];
		this.azz.Text = this.amz[889];
		this.axz.Text = this.amz[899];
		this.ash.Text = this.amz[902];
		this.awg.Text = this.amz[903];
		this.aze.Text = this.amz[904];
		this.awk.Text = this.amz[907];
		this.awi.Text = this.amz[908];
		this.awf.Text = this.amz[909];
		this.awe.Text = this.amz[910];
		this.awd.Text = this.amz[911];
		this.awr.Text = this.amz[912];
		this.awv.Text = this.amz[944];
		this.axt.Text = this.amz[948];
		this.bim.Text = this.amz[1656];
		this.awz.Text = this.amz[955];
		this.axp.Text = this.amz[946];
		this.axr.Text = this.amz[1138];
		this.axx.Text = this.amz[1146];
		this.axy.Text = this.amz[307];
		this.ayc.Text = this.amz[1148];
		this.azf.Text = this.amz[796];
		this.bba.Text = this.amz[1236];
		this.baz.Text = this.amz[474];
		this.ayn.Text = this.amz[1191];
		TextBinder.a(this.axm, this.amz[398]);
		TextBinder.a(this.aud, this.amz[918]);
		TextBinder.a(this.ayj, this.amz[73]);
		TextBinder.a(this.ayk, this.amz[1193]);
		TextBinder.a(this.ayl, this.amz[1194]);
		TextBinder.a(this.bbj, this.amz[1365]);
		TextBinder.a(this.bbi, this.amz[1374]);
		TextBinder.a(this.bby, this.amz[1392]);
		TextBinder.a(this.awh, this.amz[806]);
		TextBinder.a(this.bhw, this.amz[1585]);
		this.biq.SelectedIndex = 0;
		this.bcx.Items.Clear();
		// The second item is built from other strings joined with fixed separators. Index 1 is
		// selected after the refill because Clear drops the selection.
		this.bcx.Items.AddRange(new object[]
		{
			this.amz[634],
			this.amz[623] + StringLookup.btg(-1445455086) + this.amz[549] + StringLookup.btg(-1445455077)
		});
		this.bcx.SelectedIndex = 1;
		this.bdc.Items.Clear();
		this.bdc.Items.AddRange(new object[]
		{
			this.amz[802] + StringLookup.btg(-1445455086) + this.amz[549] + StringLookup.btg(-1445455077),
			this.amz[800]
		});
		this.bdc.SelectedIndex = 0;
		this.bcs.Items[0] = this.amz[549];
		this.bcs.Text = this.amz[549];
		this.bcs.SelectedIndex = 0;
		this.bgc.Items[0] = this.amz[549];
		this.bgc.Text = this.amz[549];
		this.bgc.SelectedIndex = 0;
		// The selection in awh is saved before its items are cleared and restored on both awh and
		// azl afterwards, so changing language keeps the user's choice. Both lists must keep the
		// same item order for the index to mean the same thing.
		int selectedIndex = this.awh.SelectedIndex;
		this.azl.Items.Clear();
		this.awh.Items.Clear();
		this.awh.Items.AddRange(new object[]
		{
			this.amz[808],
			this.amz[809],
			this.amz[810],
			this.amz[811],
			this.amz[1731]
		});
		this.azl.Items.AddRange(new object[]
		{
			this.amz[808],
			this.amz[809],
			this.amz[810],
			this.amz[811],
			this.amz[1731]
		});
		this.azl.SelectedIndex = (this.awh.SelectedIndex = selectedIndex);
		this.aws.Items[0] = this.amz[549];
		this.aws.SelectedIndex = 0;
		this.bca.Items.Clear();
		this.bca.Items.AddRange(new object[]
		{
			this.amz[549],
			this.amz[1396],
			this.amz[1397],
			this.amz[1398],
			this.amz[623]
		});
		this.bca.SelectedIndex = 0;
		this.bcf.Items.Clear();
		this.bcf.Items.AddRange(new object[]
		{
			this.amz[1399],
			this.amz[1400],
			this.amz[1401],
			this.amz[1402],
			this.amz[1403],
			this.amz[1404],
			this.amz[1405],
			this.amz[1406]
		});
		this.bcf.SelectedIndex = 5;
		this.bex.Items.Clear();
		this.bex.Items.Add(this.amz[802]);
		this.bex.Items.Add(this.amz[1249]);
		this.bex.SelectedIndex = 0;
		this.bey.Items.Clear();
		this.bey.Items.Add(this.amz[549]);
		this.bey.Items.Add(this.amz[474]);
		this.bey.SelectedIndex = 0;
		this.bfu.Items.Clear();
		this.bfu.Items.Add(this.amz[802]);
		this.bfu.Items.Add(this.amz[623]);
		this.bfu.SelectedIndex = 0;
		this.bfv.Items.Clear();
		this.bfv.Items.Add(this.amz[549]);
		this.bfv.Items.Add(this.amz[474]);
		this.bfv.SelectedIndex = 0;
		// bhe gets one item and no SelectedIndex is set here, unlike the lists around it.
		this.bhe.Items.Clear();
		this.bhe.Items.Add(this.amz[549]);
		this.bgr.Items.Clear();
		this.bgr.Items.Add(this.amz[549]);
		this.bgr.Items.Add(this.amz[474]);
		this.bgr.SelectedIndex = 0;
		// The lists in awo and awq are passed by ref to biz, which may replace them.
		this.biz(ref this.awo);
		this.biz(ref this.awq);
		// The options grid's bag is named by the texts just loaded: it is built here, so it holds the
		// defaults the presets are saved against and the spec the options page reads (MainForm.WindowHandlers:247).
		this.PopulateOptionsGrid();
		// The burn page's methods take the titles their jobs ask under (StartBurn), and the burn
		// button the checked one's text. The image is the program's own, the default entry [549].
		this.burnTreeRadioButton.Text = this.amz[1578];
		this.burnImageRadioButton.Text = this.amz[1604];
		this.writeImageRadioButton.Text = this.amz[80];
		this.eraseRadioButton.Text = this.amz[1579];
		this.OnBurnMethodChanged(this.burnOptionsGroup.Controls[this.burnMethod], EventArgs.Empty);
		selectedMode = this.amz[549];
		// Input is enabled again and the cursor restored only at the very end. An exception
		// anywhere above would leave aud disabled and the wait cursor showing.
		this.aud.Enabled = true;
		this.Cursor = Cursors.Arrow;
	}
}

/*
 * Rebuilds the component selection tree from scratch while keeping the user's ticks. LoadCatalog
 * refills the fixed componentGroup lists and defaultComponents, records which leaf entries are
 * checked, and adjusts that set from selectionOverrides. It then clears the tree behind a short
 * placeholder and appends category headers in a fixed order. Under each header it adds an entry
 * whenever that entry's marker files, folders or version conditions are met in the source.
 * Language groups and keyboard layouts come from languageLines and infLines, and each qualifying
 * source subfolder becomes an entry; the recorded ticks are re-applied by text and headers left
 * empty are removed.
 */
using System;
using System.Collections.Specialized;
using System.IO;
using System.Windows.Forms;

public sealed partial class MainForm : Form
{
	/// <summary>
	/// Expects texts, infLines, languageLines, sourcePath and the locale and version fields to be
	/// filled before the call. Top-level positions matter. The tree is emptied first, so the six
	/// category headers land at indices 0 to 5, the language header at 6 and the extras header at
	/// 7. Both the integer passed to AddComponent and the hard-coded Nodes[6] rely on that append
	/// order. The method can run off the control's thread, in which case every tree change goes
	/// through Invoke with the matching handler delegate.
	/// </summary>
	private void LoadCatalog()
	{
		// Every componentGroup list is cleared before AddRange, so calling LoadCatalog again
		// replaces its contents instead of appending a second copy. The values are the same texts
		// entries used as component names further down; texts[403], for instance, is the name of
		// an entry added under category 5.
		componentGroupA.Clear();
		componentGroupA.AddRange(new string[]
		{
			texts[403],
			texts[267],
			texts[149],
			texts[569],
			texts[1233],
			texts[1690]
		});
		componentGroupB.Clear();
		componentGroupB.AddRange(new string[]
		{
			texts[951],
			texts[561],
			texts[383],
			texts[249],
			texts[455],
			texts[483],
			texts[327],
			texts[485],
			texts[171],
			texts[625],
			texts[936],
			texts[830],
			texts[305],
			texts[145],
			texts[1687]
		});
		componentGroupC.Clear();
		componentGroupC.AddRange(new string[]
		{
			texts[185],
			texts[353],
			texts[507]
		});
		componentGroupD.Clear();
		componentGroupD.AddRange(new string[]
		{
			texts[185],
			texts[187],
			texts[211],
			texts[241],
			texts[534],
			texts[239]
		});
		componentGroupE.Clear();
		componentGroupE.AddRange(new string[]
		{
			texts[547],
			texts[538],
			texts[573],
			texts[898],
			texts[1690]
		});
		componentGroupF.Clear();
		componentGroupF.AddRange(new string[]
		{
			texts[511],
			texts[215],
			texts[275],
			texts[239],
			texts[383],
			texts[349],
			texts[492]
		});
		componentGroupG.Clear();
		componentGroupG.AddRange(new string[]
		{
			texts[191],
			texts[383],
			texts[239],
			texts[579],
			texts[259],
			texts[327],
			texts[561],
			texts[275],
			texts[1411],
			texts[1617],
			texts[309]
		});
		componentGroupH.Clear();
		componentGroupH.AddRange(new string[]
		{
			texts[337],
			texts[383]
		});
		componentGroupI.Clear();
		componentGroupI.AddRange(new string[]
		{
			texts[275],
			texts[383],
			texts[215],
			texts[239],
			texts[237],
			texts[271],
			texts[175],
			texts[327]
		});
		componentGroupJ.Clear();
		componentGroupJ.AddRange(new string[]
		{
			texts[273],
			texts[249],
			texts[830]
		});
		componentGroupK.Clear();
		componentGroupK.AddRange(new string[]
		{
			texts[538],
			texts[897],
			texts[949],
			texts[293],
			texts[893],
			texts[165],
			texts[275],
			texts[534],
			texts[241],
			texts[327],
			texts[321],
			texts[319],
			texts[1237],
			texts[383],
			texts[185],
			texts[1631]
		});
		componentGroupL.Clear();
		componentGroupL.AddRange(new string[]
		{
			texts[211],
			texts[187],
			texts[185],
			texts[534],
			texts[938],
			texts[1411]
		});
		// Group M starts with the same entries as group K, in the same order but without
		// texts[165]. The second AddRange below then appends texts[167] and texts[163], giving
		// seventeen entries in all.
		componentGroupM.Clear();
		componentGroupM.AddRange(new string[]
		{
			texts[538],
			texts[897],
			texts[949],
			texts[293],
			texts[893],
			texts[275],
			texts[534],
			texts[241],
			texts[327],
			texts[321],
			texts[319],
			texts[1237],
			texts[383],
			texts[185],
			texts[1631]
		});
		componentGroupM.AddRange(new string[]
		{
			texts[167],
			texts[163]
		});
		componentGroupN.Clear();
		componentGroupN.AddRange(new string[]
		{
			texts[237],
			texts[271],
			texts[273]
		});
		// pendingComponents is only emptied here; nothing in this method adds to it.
		pendingComponents.Clear();
		defaultComponents.Clear();
		// The default list holds fifty-four names, again texts values that match names given to
		// AddComponent below, such as texts[197] and texts[1437]. The list is filled
		// unconditionally, so a name stays in it even when its marker is absent and no tree entry
		// is created for it.
		defaultComponents.AddRange(new string[]
		{
			texts[197],
			texts[199],
			texts[201],
			texts[289],
			texts[277],
			texts[363],
			texts[229],
			texts[794],
			texts[565],
			texts[153],
			texts[219],
			texts[175],
			texts[203],
			texts[335],
			texts[814],
			texts[165],
			texts[295],
			texts[333],
			texts[317],
			texts[223],
			texts[299],
			texts[167],
			texts[433],
			texts[221],
			texts[343],
			texts[255],
			texts[257],
			texts[265],
			texts[429],
			texts[261],
			texts[285],
			texts[499],
			texts[243],
			texts[329],
			texts[740],
			texts[309],
			texts[732],
			texts[507],
			texts[137],
			texts[742],
			texts[359],
			texts[163],
			texts[853],
			texts[281],
			texts[311],
			texts[173],
			texts[143],
			texts[349],
			texts[331],
			texts[205],
			texts[235],
			texts[269],
			texts[267],
			texts[1437]
		});
		// checkedItems collects the Text of every checked leaf before the tree is cleared, so
		// ticks survive the rebuild. Matching is by text alone: if two categories hold entries
		// with the same label, a tick on either one ticks both after the rebuild. The same
		// collection is reused twice further down for other purposes.
		StringCollection checkedItems = new StringCollection();
		foreach (TreeNode treeNode in this.componentTree.Nodes)
		{
			TreeNodeCollection nodes = treeNode.Nodes;
			for (int i = 0; i < nodes.Count; i++)
			{
				// Only two depths are scanned. A second-level node with children contributes its
				// checked children instead of its own state, and one without children contributes
				// itself. Top-level headers are never recorded, and nodes deeper than the
				// grandchildren are not visited.
				if (nodes[i].Nodes.Count > 0)
				{
					foreach (TreeNode treeNode2 in nodes[i].Nodes)
					{
						// Only the Checked state counts; any other NodeCheckState value is treated
						// as not ticked.
						if (this.componentTree.GetCheckState(treeNode2) == NodeKind.NodeCheckState.Checked)
						{
							checkedItems.Add(treeNode2.Text);
						}
					}
				}
				else if (this.componentTree.GetCheckState(nodes[i]) == NodeKind.NodeCheckState.Checked)
				{
					checkedItems.Add(nodes[i].Text);
				}
			}
		}
		// selectionOverrides can force an entry on or off regardless of what was ticked. Each item
		// is a name, a '|' and a value, and the value is compared against two fixed lookup
		// strings. Any other value leaves the set unchanged.
		for (int i = 0; i < this.selectionOverrides.Count; i++)
		{
			// Splitting into at most two parts keeps any further '|' inside the value. "A|B|C"
			// gives "A" and "B|C", so "B|C" as a whole must equal a lookup string for the override
			// to apply.
			string[] array = this.selectionOverrides[i].Split(new char[]
			{
				'|'
			}, 2);
			// An item with no '|' yields a single element and is skipped rather than causing an
			// index error on array[1].
			if (array.Length < 2)
			{
				continue;
			}
			// The two Contains checks turn each override into a no-op when the set already agrees
			// with it: a removal needs the name present, and an addition needs it absent.
			if (checkedItems.Contains(array[0]) && array[1].Equals(StringLookup.Get(-1445239099)))
			{
				checkedItems.Remove(array[0]);
			}
			else if (!checkedItems.Contains(array[0]) && array[1].Equals(StringLookup.Get(-1445247454)))
			{
				checkedItems.Add(array[0]);
			}
		}
		// The placeholder sequence clears the tree, shows a single node labelled texts[388] and
		// disables the control. It then lets Application.DoEvents process pending messages before
		// re-enabling the control and clearing it again, so the rebuild below always starts from
		// an empty tree. Off the control's thread each step is marshalled through Invoke; on it
		// the same steps run directly.
		if (this.componentTree.InvokeRequired)
		{
			this.componentTree.Invoke(new RefreshTreeHandler(this.ClearTreeNodes), new object[] { this.componentTree });
			this.componentTree.Invoke(new AddNodeHandler(this.AddTreeNode), new object[] { new TreeNode(texts[388]), this.componentTree });
			this.componentTree.Invoke(new SetEnabledHandler(this.SetTreeEnabled), new object[] { this.componentTree, false });
			Application.DoEvents();
			this.componentTree.Invoke(new SetEnabledHandler(this.SetTreeEnabled), new object[] { this.componentTree, true });
			this.componentTree.Invoke(new RefreshTreeHandler(this.ClearTreeNodes), new object[] { this.componentTree });
		}
		else
		{
			this.componentTree.Nodes.Clear();
			this.componentTree.Nodes.Add(new TreeNode(texts[388]));
			this.componentTree.Enabled = false;
			Application.DoEvents();
			this.componentTree.Enabled = true;
			this.componentTree.Nodes.Clear();
		}
		// Category headers are TreeItemNode instances carrying 0.0 and texts[30] in the slots that
		// entries fill with a numeric value and a description. Appended to the freshly emptied
		// tree, this header sits at index 0, the category number passed to every AddComponent call
		// up to the next header.
		TreeNode categoryNode0 = new TreeItemNode(ref texts[372], ref texts[30], 0.0, ref this.nodeColor, false, ref texts[30], null);
		// Same pattern as every later top-level change: Invoke with AppendNodeHandler when off the
		// control's thread, or a direct Nodes.Add otherwise. Both append at the end.
		if (this.componentTree.InvokeRequired)
		{
			this.componentTree.Invoke(new AppendNodeHandler(this.AppendTreeNode), new object[] { categoryNode0, this.componentTree });
		}
		else
		{
			this.componentTree.Nodes.Add(categoryNode0);
		}
		// Each entry is added only when HasFile reports its marker name, obtained from
		// StringLookup, as present. The double argument occupies the same slot that receives
		// GetDirectorySize's result for folder entries at the end of this method. The integer
		// before the last argument is the top-level index of the header appended above, and folder
		// entries pass the folder header's index in the same way.
		if (this.HasFile(StringLookup.Get(-1445276896)))
		{
			// A null fourth argument adds the entry without a handler. Other entries pass an
			// ItemActionHandler wrapping a ConfigUtil method.
			this.AddComponent(ref texts[297], ref texts[298], 0.17, null, false, string.Empty, 0, null);
		}
		if (this.HasFile(StringLookup.Get(-1445281517)))
		{
			this.AddComponent(ref texts[277], ref texts[278], 0.06, null, false, string.Empty, 0, null);
		}
		if (this.HasFile(StringLookup.Get(-1445289213)))
		{
			this.AddComponent(ref texts[199], ref texts[200], 0.33, null, false, string.Empty, 0, null);
		}
		if (this.HasFile(StringLookup.Get(-1445287143)))
		{
			this.AddComponent(ref texts[201], ref texts[202], 0.11, null, false, string.Empty, 0, null);
		}
		if (this.HasFile(StringLookup.Get(-1445279544)))
		{
			this.AddComponent(ref texts[287], ref texts[288], 0.06, null, false, string.Empty, 0, null);
		}
		if (this.HasFile(StringLookup.Get(-1445279469)))
		{
			this.AddComponent(ref texts[289], ref texts[290], 0.38, null, false, string.Empty, 0, null);
		}
		// When several markers are ORed, any one being present is enough, and the entry is still
		// added only once.
		if (this.HasFile(StringLookup.Get(-1445459732)) || this.HasFile(StringLookup.Get(-1445325529)))
		{
			this.AddComponent(ref texts[135], ref texts[136], 0.18, new ItemActionHandler(ConfigUtil.jm), false, string.Empty, 0, null);
		}
		if (this.HasFile(StringLookup.Get(-1445459747)))
		{
			this.AddComponent(ref texts[361], ref texts[362], 0.6, new ItemActionHandler(ConfigUtil.nv), false, string.Empty, 0, null);
		}
		if (this.HasFile(StringLookup.Get(-1445459763)))
		{
			this.AddComponent(ref texts[363], ref texts[364], 1.42, new ItemActionHandler(ConfigUtil.nw), false, string.Empty, 0, null);
		}
		if (this.HasFile(StringLookup.Get(-1445288411)))
		{
			this.AddComponent(ref texts[511], ref texts[512], 0.49, new ItemActionHandler(ConfigUtil.ln), true, string.Empty, 0, null);
		}
		if (this.HasFile(StringLookup.Get(-1445291253)))
		{
			this.AddComponent(ref texts[229], ref texts[230], 1.26, new ItemActionHandler(ConfigUtil.ny), false, string.Empty, 0, null);
		}
		if (this.HasFile(StringLookup.Get(-1445459650)))
		{
			// texts[30], the placeholder used for header descriptions, also serves as this entry's
			// description.
			this.AddComponent(ref texts[339], ref texts[30], 1.04, new ItemActionHandler(ConfigUtil.ro), false, string.Empty, 0, null);
		}
		if (this.HasFile(StringLookup.Get(-1445258879)))
		{
			this.AddComponent(ref texts[341], ref texts[342], 0.35, new ItemActionHandler(ConfigUtil.rt), false, string.Empty, 0, null);
		}
		// Second header, at index 1; the AddComponent calls that follow pass 1.
		TreeNode categoryNode1 = new TreeItemNode(ref texts[373], ref texts[30], 0.0, ref this.nodeColor, false, ref texts[30], null);
		if (this.componentTree.InvokeRequired)
		{
			this.componentTree.Invoke(new AppendNodeHandler(this.AppendTreeNode), new object[] { categoryNode1, this.componentTree });
		}
		else
		{
			this.componentTree.Nodes.Add(categoryNode1);
		}
		if (this.HasFile(StringLookup.Get(-1445459671)))
		{
			this.AddComponent(ref texts[932], ref texts[933], 0.1, new ItemActionHandler(ConfigUtil.lj), false, string.Empty, 1, null);
		}
		if (this.HasFile(StringLookup.Get(-1445459688)))
		{
			this.AddComponent(ref texts[930], ref texts[931], 0.03, new ItemActionHandler(ConfigUtil.lk), false, string.Empty, 1, null);
		}
		if (this.HasFile(StringLookup.Get(-1445283513)))
		{
			this.AddComponent(ref texts[571], ref texts[30], 0.15, new ItemActionHandler(ConfigUtil.mo), false, string.Empty, 1, null);
		}
		if (this.HasFile(StringLookup.Get(-1445459701)) || this.HasFile(StringLookup.Get(-1445459610)))
		{
			// Several entries in this category, this one included, share texts[128] as their
			// description instead of the texts value that follows their name.
			this.AddComponent(ref texts[133], ref texts[128], 1.0, new ItemActionHandler(ConfigUtil.jl), false, string.Empty, 1, null);
		}
		if (this.HasFile(StringLookup.Get(-1445459625)))
		{
			this.AddComponent(ref texts[794], ref texts[795], 0.04, new ItemActionHandler(ConfigUtil.qx), false, string.Empty, 1, null);
		}
		if (this.HasFile(StringLookup.Get(-1445459642)))
		{
			this.AddComponent(ref texts[526], ref texts[527], 1.0, null, false, string.Empty, 1, null);
		}
		// Three alternative markers; any one of them adds this entry.
		if (this.HasFile(StringLookup.Get(-1445459535)) || this.HasFile(StringLookup.Get(-1445459545)) || this.HasFile(StringLookup.Get(-1445459566)))
		{
			this.AddComponent(ref texts[127], ref texts[128], 10.24, null, false, string.Empty, 1, null);
		}
		if (this.HasFile(StringLookup.Get(-1445459571)))
		{
			this.AddComponent(ref texts[203], ref texts[128], 0.35, null, false, string.Empty, 1, null);
		}
		if (this.HasFile(StringLookup.Get(-1445459469)) || this.HasFile(StringLookup.Get(-1445459475)))
		{
			this.AddComponent(ref texts[129], ref texts[128], 1.84, new ItemActionHandler(ConfigUtil.jj), false, string.Empty, 1, null);
		}
		if (this.HasFile(StringLookup.Get(-1445459496)) || this.HasFile(StringLookup.Get(-1445459510)))
		{
			this.AddComponent(ref texts[565], ref texts[566], 0.15, new ItemActionHandler(ConfigUtil.qw), false, string.Empty, 1, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456347)))
		{
			this.AddComponent(ref texts[213], ref texts[128], 2.5, new ItemActionHandler(ConfigUtil.mn), false, string.Empty, 1, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456361)) || this.HasFile(StringLookup.Get(-1445456382)))
		{
			this.AddComponent(ref texts[153], ref texts[128], 5.77, new ItemActionHandler(ConfigUtil.ka), false, string.Empty, 1, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456260)))
		{
			this.AddComponent(ref texts[139], ref texts[128], 10.0, new ItemActionHandler(ConfigUtil.jo), false, string.Empty, 1, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456274)))
		{
			this.AddComponent(ref texts[219], ref texts[220], 0.06, new ItemActionHandler(ConfigUtil.na), false, string.Empty, 1, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456296)))
		{
			this.AddComponent(ref texts[151], ref texts[128], 0.25, new ItemActionHandler(ConfigUtil.jz), false, string.Empty, 1, null);
		}
		if (this.HasFile(StringLookup.Get(-1445305034)) || this.HasFile(StringLookup.Get(-1445456312)))
		{
			this.AddComponent(ref texts[159], ref texts[160], 33.74, new ItemActionHandler(ConfigUtil.ke), false, string.Empty, 1, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456200)) || this.HasFile(StringLookup.Get(-1445456209)))
		{
			this.AddComponent(ref texts[161], ref texts[128], 7.22, new ItemActionHandler(ConfigUtil.kg), false, string.Empty, 1, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456231)) || this.HasFile(StringLookup.Get(-1445456247)))
		{
			this.AddComponent(ref texts[313], ref texts[128], 0.5, new ItemActionHandler(ConfigUtil.qk), false, string.Empty, 1, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456133)) || this.HasFile(StringLookup.Get(-1445456170)))
		{
			this.AddComponent(ref texts[117], ref texts[118], 4.18, null, false, string.Empty, 1, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456191)) || this.HasFile(StringLookup.Get(-1445456068)) || this.HasFile(StringLookup.Get(-1445456081)))
		{
			this.AddComponent(ref texts[131], ref texts[128], 1.0, new ItemActionHandler(ConfigUtil.jk), false, string.Empty, 1, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456103)))
		{
			this.AddComponent(ref texts[1415], ref texts[1416], 0.02, null, false, string.Empty, 1, null);
		}
		// This test looks up sourceFiles directly with Contains instead of calling HasFile, so it
		// depends only on that collection's contents.
		if (this.sourceFiles.Contains(StringLookup.Get(-1445330036)))
		{
			this.AddComponent(ref texts[1417], ref texts[1418], 0.05, null, false, string.Empty, 1, null);
		}
		// Third header, at index 2.
		TreeNode categoryNode2 = new TreeItemNode(ref texts[374], ref texts[30], 0.0, ref this.nodeColor, false, ref texts[30], null);
		if (this.componentTree.InvokeRequired)
		{
			this.componentTree.Invoke(new AppendNodeHandler(this.AppendTreeNode), new object[] { categoryNode2, this.componentTree });
		}
		else
		{
			this.componentTree.Nodes.Add(categoryNode2);
		}
		if (this.HasFile(StringLookup.Get(-1445456117)))
		{
			this.AddComponent(ref texts[1767], ref texts[1768], 0.0, new ItemActionHandler(ConfigUtil.qs), false, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445284327)))
		{
			this.AddComponent(ref texts[1657], ref texts[1658], 0.0, null, false, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445317409)))
		{
			// The optional last argument is a string array. Where given, its items are often texts
			// values that also serve as names of other entries; texts[305] here is the name of an
			// entry added under category 5.
			this.AddComponent(ref texts[1659], ref texts[1660], 0.0, null, false, string.Empty, 2, new string[]
			{
				texts[305]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445317098)))
		{
			this.AddComponent(ref texts[1619], ref texts[1620], 0.27, null, false, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445306497)))
		{
			this.AddComponent(ref texts[1239], ref texts[1240], 0.3, new ItemActionHandler(ConfigUtil.lg), false, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445235280)))
		{
			this.AddComponent(ref texts[934], ref texts[935], 0.03, new ItemActionHandler(ConfigUtil.sb), true, string.Empty, 2, new string[]
			{
				texts[1739],
				texts[1740],
				texts[1743]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445287442)) || this.HasFile(StringLookup.Get(-1445287463)))
		{
			this.AddComponent(ref texts[936], ref texts[937], 0.43, null, false, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445271805)))
		{
			this.AddComponent(ref texts[891], ref texts[892], 0.11, new ItemActionHandler(ConfigUtil.of), false, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445302616)))
		{
			// texts[891] in the last array is the name of the entry added just above, so these
			// arrays refer to other entries by their display names.
			this.AddComponent(ref texts[847], ref texts[848], 0.54, new ItemActionHandler(ConfigUtil.kh), true, string.Empty, 2, new string[]
			{
				texts[891]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445292283)))
		{
			this.AddComponent(ref texts[826], ref texts[827], 0.4, new ItemActionHandler(ConfigUtil.nq), true, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445326579)))
		{
			this.AddComponent(ref texts[625], ref texts[626], 0.19, new ItemActionHandler(ConfigUtil.jv), true, string.Empty, 2, new string[]
			{
				texts[1752]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445456027)))
		{
			this.AddComponent(ref texts[575], ref texts[576], 0.03, new ItemActionHandler(ConfigUtil.mr), true, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445297759)))
		{
			this.AddComponent(ref texts[221], ref texts[222], 0.51, new ItemActionHandler(ConfigUtil.nb), false, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445237308)) || this.HasFile(StringLookup.Get(-1445238218)))
		{
			this.AddComponent(ref texts[343], ref texts[344], 1.74, new ItemActionHandler(ConfigUtil.rv), false, string.Empty, 2, null);
		}
		// Besides the marker, this entry requires sourceVersion to be at least minimumVersion.
		// With an older source it is left out even when the file exists.
		if (this.HasFile(StringLookup.Get(-1445456048)) && this.sourceVersion >= this.minimumVersion)
		{
			this.AddComponent(ref texts[197], ref texts[198], 0.44, new ItemActionHandler(ConfigUtil.lp), false, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445309266)) || this.HasFile(StringLookup.Get(-1445456062)))
		{
			// The last array can mix texts values with strings taken from StringLookup.
			this.AddComponent(ref texts[187], ref texts[188], 4.02, new ItemActionHandler(ConfigUtil.lf), false, string.Empty, 2, new string[]
			{
				texts[285],
				texts[499],
				texts[814],
				StringLookup.Get(-1445322186),
				texts[1745]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445307032)))
		{
			this.AddComponent(ref texts[191], ref texts[192], 6.65, new ItemActionHandler(ConfigUtil.li), false, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445284341)))
		{
			// Here the sixth argument is a string array instead of a single string, so
			// AddComponent is reached through a different overload. Elsewhere that slot holds
			// string.Empty or one lookup string.
			this.AddComponent(ref texts[429], ref texts[430], 0.22, null, false, new string[]
			{
				StringLookup.Get(-1445455939),
				StringLookup.Get(-1445455956)
			}, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445255811)))
		{
			this.AddComponent(ref texts[315], ref texts[316], 0.0, new ItemActionHandler(ConfigUtil.ql), true, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445455981)))
		{
			this.AddComponent(ref texts[329], ref texts[330], 0.93, new ItemActionHandler(ConfigUtil.rh), false, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445268927)))
		{
			this.AddComponent(ref texts[255], ref texts[256], 18.8, new ItemActionHandler(ConfigUtil.oy), false, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445455988)))
		{
			// A non-empty single string in the sixth slot; most entries in categories 0 to 4 pass
			// string.Empty there.
			this.AddComponent(ref texts[257], ref texts[258], 1.46, new ItemActionHandler(ConfigUtil.pa), false, StringLookup.Get(-1445455885), 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445455903)))
		{
			this.AddComponent(ref texts[265], ref texts[266], 0.08, null, false, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445267013)))
		{
			this.AddComponent(ref texts[433], ref texts[434], 0.33, null, false, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445455919)))
		{
			this.AddComponent(ref texts[355], ref texts[356], 2.96, new ItemActionHandler(ConfigUtil.sd), true, string.Empty, 2, new string[]
			{
				texts[1760],
				texts[1761]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445222727)))
		{
			this.AddComponent(ref texts[261], ref texts[262], 0.75, null, false, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445279064)))
		{
			this.AddComponent(ref texts[285], ref texts[286], 0.16, null, false, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445269169)))
		{
			this.AddComponent(ref texts[438], ref texts[439], 0.25, new ItemActionHandler(ConfigUtil.oz), true, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445455924)))
		{
			this.AddComponent(ref texts[499], ref texts[500], 0.3, new ItemActionHandler(ConfigUtil.mu), false, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445272977)))
		{
			this.AddComponent(ref texts[443], ref texts[444], 0.27, new ItemActionHandler(ConfigUtil.om), true, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445272516)))
		{
			this.AddComponent(ref texts[243], ref texts[244], 1.05, new ItemActionHandler(ConfigUtil.oi), false, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445286553)))
		{
			this.AddComponent(ref texts[1409], ref texts[1410], 0.033, null, false, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456846)))
		{
			this.AddComponent(ref texts[1440], ref texts[1441], 0.0, null, false, string.Empty, 2, null);
		}
		if (this.HasFile(StringLookup.Get(-1445319686)))
		{
			this.AddComponent(ref texts[1635], ref texts[1636], 1.09, null, true, new string[]
			{
				StringLookup.Get(-1445456851),
				StringLookup.Get(-1445456877),
				StringLookup.Get(-1445456896)
			}, 2, null);
		}
		// Fourth header, at index 3.
		TreeNode categoryNode3 = new TreeItemNode(ref texts[377], ref texts[30], 0.0, ref this.nodeColor, false, ref texts[30], null);
		if (this.componentTree.InvokeRequired)
		{
			this.componentTree.Invoke(new AppendNodeHandler(this.AppendTreeNode), new object[] { categoryNode3, this.componentTree });
		}
		else
		{
			this.componentTree.Nodes.Add(categoryNode3);
		}
		if (this.HasFile(StringLookup.Get(-1445254427)))
		{
			// texts[849] in the last array names an entry added further down in this same
			// category. An array can therefore refer to an entry that is not yet in the tree when
			// this call runs.
			this.AddComponent(ref texts[1631], ref texts[1632], 5.75, new ItemActionHandler(ConfigUtil.qp), true, string.Empty, 3, new string[]
			{
				texts[849]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445277093)))
		{
			this.AddComponent(ref texts[293], ref texts[294], 0.15, null, true, string.Empty, 3, new string[]
			{
				texts[1750],
				texts[1751]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445326451)))
		{
			this.AddComponent(ref texts[1237], ref texts[1238], 0.35, new ItemActionHandler(ConfigUtil.jx), true, string.Empty, 3, new string[]
			{
				StringLookup.Get(-1445456779)
			});
		}
		if (this.HasFile(StringLookup.Get(-1445252476)))
		{
			this.AddComponent(ref texts[949], ref texts[950], 0.04, new ItemActionHandler(ConfigUtil.qq), false, string.Empty, 3, new string[]
			{
				texts[321],
				StringLookup.Get(-1445456794),
				StringLookup.Get(-1445456811)
			});
		}
		if (this.HasFile(StringLookup.Get(-1445311673)) || this.HasFile(StringLookup.Get(-1445456808)))
		{
			this.AddComponent(ref texts[895], ref texts[896], 0.75, new ItemActionHandler(ConfigUtil.lc), false, string.Empty, 3, null);
		}
		if (this.HasFile(StringLookup.Get(-1445280716)))
		{
			this.AddComponent(ref texts[893], ref texts[894], 0.4, null, false, string.Empty, 3, null);
		}
		if (this.HasFile(StringLookup.Get(-1445289351)) || this.HasFile(StringLookup.Get(-1445456821)))
		{
			this.AddComponent(ref texts[814], ref texts[815], 0.17, new ItemActionHandler(ConfigUtil.lq), false, string.Empty, 3, null);
		}
		if (this.HasFile(StringLookup.Get(-1445313188)))
		{
			this.AddComponent(ref texts[849], ref texts[850], 0.24, new ItemActionHandler(ConfigUtil.ku), false, string.Empty, 3, null);
		}
		if (this.HasFile(StringLookup.Get(-1445276229)))
		{
			this.AddComponent(ref texts[291], ref texts[292], 3.36, null, false, string.Empty, 3, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456730)))
		{
			this.AddComponent(ref texts[207], ref texts[208], 0.61, null, false, string.Empty, 3, null);
		}
		if (this.HasFile(StringLookup.Get(-1445303200)))
		{
			this.AddComponent(ref texts[165], ref texts[166], 0.33, new ItemActionHandler(ConfigUtil.kj), false, string.Empty, 3, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456747)))
		{
			this.AddComponent(ref texts[295], ref texts[296], 0.04, null, false, string.Empty, 3, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456763)))
		{
			this.AddComponent(ref texts[333], ref texts[334], 4.14, new ItemActionHandler(ConfigUtil.rj), false, string.Empty, 3, null);
		}
		if (this.HasFile(StringLookup.Get(-1445256505)) || this.HasFile(StringLookup.Get(-1445456649)))
		{
			this.AddComponent(ref texts[317], ref texts[318], 4.54, new ItemActionHandler(ConfigUtil.qm), false, string.Empty, 3, null);
		}
		if (this.HasFile(StringLookup.Get(-1445294880)))
		{
			this.AddComponent(ref texts[223], ref texts[224], 0.1, new ItemActionHandler(ConfigUtil.nk), false, string.Empty, 3, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456671)))
		{
			this.AddComponent(ref texts[115], ref texts[116], 2.93, null, false, string.Empty, 3, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456682)) || this.HasFile(StringLookup.Get(-1445456699)))
		{
			this.AddComponent(ref texts[299], ref texts[300], 2.78, null, false, string.Empty, 3, null);
		}
		if (this.HasFile(StringLookup.Get(-1445302936)))
		{
			this.AddComponent(ref texts[167], ref texts[168], 0.08, new ItemActionHandler(ConfigUtil.kk), false, string.Empty, 3, null);
		}
		if (this.HasFile(StringLookup.Get(-1445238696)))
		{
			this.AddComponent(ref texts[347], ref texts[348], 2.11, new ItemActionHandler(ConfigUtil.rx), false, string.Empty, 3, null);
		}
		if (this.HasFile(StringLookup.Get(-1445283948)) || this.HasFile(StringLookup.Get(-1445222781)))
		{
			this.AddComponent(ref texts[319], ref texts[320], 1.46, new ItemActionHandler(ConfigUtil.qn), true, string.Empty, 3, new string[]
			{
				texts[333],
				texts[321]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445456585)) || this.HasFile(StringLookup.Get(-1445256268)))
		{
			this.AddComponent(ref texts[321], ref texts[322], 14.61, new ItemActionHandler(ConfigUtil.qr), false, new string[]
			{
				StringLookup.Get(-1445456603),
				StringLookup.Get(-1445456620)
			}, 3, new string[]
			{
				texts[333],
				texts[181]
			});
		}
		// Fifth header, at index 4; the AddComponent calls up to the next header pass 4.
		TreeNode categoryNode4 = new TreeItemNode(ref texts[378], ref texts[30], 0.0, ref this.nodeColor, false, ref texts[30], null);
		if (this.componentTree.InvokeRequired)
		{
			this.componentTree.Invoke(new AppendNodeHandler(this.AppendTreeNode), new object[] { categoryNode4, this.componentTree });
		}
		else
		{
			this.componentTree.Nodes.Add(categoryNode4);
		}
		if (this.HasFile(StringLookup.Get(-1445235204)))
		{
			this.AddComponent(ref texts[1763], ref texts[1764], 0.0, new ItemActionHandler(ConfigUtil.sc), false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445281032)))
		{
			this.AddComponent(ref texts[1692], ref texts[1693], 0.03, null, false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445268971)))
		{
			// Name texts[912] paired with description texts[1666], an exception to the usual
			// pattern of texts[n] as name and texts[n+1] as description.
			this.AddComponent(ref texts[912], ref texts[1666], 0.0, new ItemActionHandler(ConfigUtil.ox), false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456613)))
		{
			this.AddComponent(ref texts[1667], ref texts[1668], 0.0, new ItemActionHandler(ConfigUtil.nr), false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445314764)))
		{
			this.AddComponent(ref texts[1669], ref texts[1670], 0.27, null, false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445314793)))
		{
			this.AddComponent(ref texts[1673], ref texts[1674], 0.55, null, true, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445314814)))
		{
			this.AddComponent(ref texts[1675], ref texts[1676], 0.56, null, true, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445317175)) || this.HasFile(StringLookup.Get(-1445318099)))
		{
			this.AddComponent(ref texts[1677], ref texts[1678], 0.0, null, true, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445319124)))
		{
			// texts[1629] in the last array names an entry added a little further down in this
			// category.
			this.AddComponent(ref texts[1639], ref texts[1640], 0.25, null, false, string.Empty, 4, new string[]
			{
				texts[1629]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445253508)))
		{
			this.AddComponent(ref texts[1633], ref texts[1634], 0.0, new ItemActionHandler(ConfigUtil.qo), true, string.Empty, 4, new string[]
			{
				texts[1437]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445295678)))
		{
			this.AddComponent(ref texts[1629], ref texts[1630], 0.0, new ItemActionHandler(ConfigUtil.np), true, string.Empty, 4, new string[]
			{
				texts[740]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445262110)))
		{
			this.AddComponent(ref texts[1627], ref texts[1628], 0.0, new ItemActionHandler(ConfigUtil.qt), true, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445317120)))
		{
			this.AddComponent(ref texts[1621], ref texts[1622], 0.15, null, true, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445311210)))
		{
			// This entry's last array has fifteen items. Among them are texts[187] and texts[197],
			// which name entries in category 2, and texts[321], which names one in category 3.
			this.AddComponent(ref texts[185], ref texts[186], 1.74, new ItemActionHandler(ConfigUtil.lb), true, string.Empty, 4, new string[]
			{
				texts[187],
				texts[1754],
				texts[1633],
				texts[197],
				texts[255],
				texts[355],
				texts[321],
				texts[1437],
				texts[353],
				texts[307],
				texts[1741],
				texts[1755],
				texts[1756],
				texts[1757],
				texts[1758]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445314744)))
		{
			this.AddComponent(ref texts[1181], ref texts[1182], 0.81, null, false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445315307)))
		{
			this.AddComponent(ref texts[1179], ref texts[1180], 0.2, null, false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445269701)))
		{
			this.AddComponent(ref texts[923], ref texts[924], 0.3, new ItemActionHandler(ConfigUtil.os), true, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445313370)))
		{
			this.AddComponent(ref texts[938], ref texts[939], 0.04, new ItemActionHandler(ConfigUtil.ks), true, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456629)))
		{
			this.AddComponent(ref texts[940], ref texts[941], 0.12, null, false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456517)))
		{
			this.AddComponent(ref texts[855], ref texts[856], 0.07, new ItemActionHandler(ConfigUtil.le), true, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445314063)))
		{
			this.AddComponent(ref texts[851], ref texts[852], 0.17, new ItemActionHandler(ConfigUtil.ky), true, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445310832)))
		{
			this.AddComponent(ref texts[853], ref texts[854], 0.09, new ItemActionHandler(ConfigUtil.kz), false, string.Empty, 4, null);
		}
		// Checked against sourceFolders instead of through HasFile.
		if (this.sourceFolders.Contains(StringLookup.Get(-1445456556)))
		{
			this.AddComponent(ref texts[732], ref texts[733], 0.16, new ItemActionHandler(ConfigUtil.qv), false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445312462)))
		{
			this.AddComponent(ref texts[740], ref texts[741], 0.2, new ItemActionHandler(ConfigUtil.ld), false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445284585)))
		{
			this.AddComponent(ref texts[742], ref texts[743], 0.01, null, false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445314436)))
		{
			// The concatenated description goes into a local because a ref argument must be a
			// variable; the sum of two strings cannot be passed by ref directly.
			string description = texts[178] + StringLookup.Get(-1445456505);
			this.AddComponent(ref texts[177], ref description, 1.92, new ItemActionHandler(ConfigUtil.kv), true, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445295376)) || this.HasFile(StringLookup.Get(-1445295451)))
		{
			this.AddComponent(ref texts[227], ref texts[228], 0.3, new ItemActionHandler(ConfigUtil.nm), true, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445457184)))
		{
			this.AddComponent(ref texts[351], ref texts[352], 6.0, new ItemActionHandler(ConfigUtil.rz), false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445316459)))
		{
			this.AddComponent(ref texts[125], ref texts[126], 0.3, null, false, string.Empty, 4, new string[]
			{
				texts[1753]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445285907)) || this.HasFile(StringLookup.Get(-1445457197)))
		{
			this.AddComponent(ref texts[579], ref texts[580], 2.84, null, true, string.Empty, 4, new string[]
			{
				texts[191],
				StringLookup.Get(-1445457202),
				StringLookup.Get(-1445457114)
			});
		}
		// Skipped in compactMode even when the marker is present.
		if (this.HasFile(StringLookup.Get(-1445284921)) && !this.compactMode)
		{
			this.AddComponent(ref texts[431], ref texts[432], 2.0, new ItemActionHandler(ConfigUtil.mi), true, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445457124)))
		{
			this.AddComponent(ref texts[123], ref texts[124], 1.21, null, true, string.Empty, 4, new string[]
			{
				StringLookup.Get(-1445457137)
			});
		}
		if (this.HasFile(StringLookup.Get(-1445295575)) || this.HasFile(StringLookup.Get(-1445457032)))
		{
			this.AddComponent(ref texts[225], ref texts[226], 13.2, new ItemActionHandler(ConfigUtil.nl), false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445457068)))
		{
			this.AddComponent(ref texts[309], ref texts[310], 0.06, null, false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445296844)))
		{
			this.AddComponent(ref texts[507], ref texts[508], 0.03, new ItemActionHandler(ConfigUtil.mw), false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445325479)))
		{
			this.AddComponent(ref texts[137], ref texts[138], 0.05, new ItemActionHandler(ConfigUtil.jn), false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445314209)))
		{
			this.AddComponent(ref texts[179], ref texts[180], 0.05, new ItemActionHandler(ConfigUtil.kw), false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445290694)))
		{
			this.AddComponent(ref texts[359], ref texts[360], 1.01, new ItemActionHandler(ConfigUtil.nu), false, string.Empty, 4, null);
		}
		// Added when a first folder under sourcePath exists. When IsRestricted is false, a second
		// folder or any one of four marker files is also enough. The folder paths are built by
		// plain concatenation of sourcePath and a lookup string, with no separator inserted.
		if (Directory.Exists(sourcePath + StringLookup.Get(-1445302421)) || (!IsRestricted && (Directory.Exists(sourcePath + StringLookup.Get(-1445302437)) || this.HasFile(StringLookup.Get(-1445302356)) || this.HasFile(StringLookup.Get(-1445302390)) || this.HasFile(StringLookup.Get(-1445302369)) || this.HasFile(StringLookup.Get(-1445302299)))))
		{
			this.AddComponent(ref texts[163], ref texts[164], 12.22, new ItemActionHandler(ConfigUtil.ki), false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445457081)) || this.HasFile(StringLookup.Get(-1445456975)))
		{
			// The sixth slot holds a lookup string, and the description is texts[254] rather than
			// the texts value after the name.
			this.AddComponent(ref texts[1437], ref texts[254], 23.0, new ItemActionHandler(ConfigUtil.ov), false, StringLookup.Get(-1445456989), 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445278054)))
		{
			this.AddComponent(ref texts[279], ref texts[280], 44.0, null, true, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445457007)) || this.HasFile(StringLookup.Get(-1445457022)))
		{
			this.AddComponent(ref texts[259], ref texts[260], 2.81, null, true, string.Empty, 4, new string[]
			{
				texts[826],
				texts[191],
				texts[275],
				texts[1746],
				texts[1747],
				texts[579]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445456911)))
		{
			this.AddComponent(ref texts[209], ref texts[210], 2.17, null, true, string.Empty, 4, new string[]
			{
				texts[281],
				texts[1759]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445235465)))
		{
			this.AddComponent(ref texts[353], ref texts[354], 5.0, new ItemActionHandler(ConfigUtil.sa), true, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445304791)))
		{
			this.AddComponent(ref texts[155], ref texts[156], 0.0, new ItemActionHandler(ConfigUtil.kc), false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445324336)))
		{
			this.AddComponent(ref texts[509], ref texts[510], 0.0, new ItemActionHandler(ConfigUtil.kb), false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445279217)))
		{
			this.AddComponent(ref texts[281], ref texts[282], 5.55, null, false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445269970)))
		{
			this.AddComponent(ref texts[251], ref texts[252], 0.11, new ItemActionHandler(ConfigUtil.op), false, StringLookup.Get(-1445273212), 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445314169)))
		{
			this.AddComponent(ref texts[181], ref texts[182], 0.06, new ItemActionHandler(ConfigUtil.kx), false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445274929)) || this.HasFile(StringLookup.Get(-1445274822)))
		{
			this.AddComponent(ref texts[311], ref texts[312], 17.46, new ItemActionHandler(ConfigUtil.qj), false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445312735)))
		{
			this.AddComponent(ref texts[173], ref texts[174], 0.05, new ItemActionHandler(ConfigUtil.kq), false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445307196)))
		{
			this.AddComponent(ref texts[189], ref texts[190], 0.17, new ItemActionHandler(ConfigUtil.lh), false, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445316769)))
		{
			this.AddComponent(ref texts[1407], ref texts[1408], 0.5, null, true, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445286576)))
		{
			this.AddComponent(ref texts[1411], ref texts[1412], 0.2, null, true, string.Empty, 4, new string[]
			{
				texts[309]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445330212)))
		{
			this.AddComponent(ref texts[1413], ref texts[1414], 0.512, null, true, string.Empty, 4, null);
		}
		if (this.HasFile(StringLookup.Get(-1445316720)))
		{
			this.AddComponent(ref texts[1455], ref texts[1456], 0.034, null, false, string.Empty, 4, null);
		}
		// Sixth header, at index 5. Many entries below carry a non-empty string or a string array
		// in the sixth slot.
		TreeNode categoryNode5 = new TreeItemNode(ref texts[379], ref texts[30], 0.0, ref this.nodeColor, false, ref texts[30], null);
		if (this.componentTree.InvokeRequired)
		{
			this.componentTree.Invoke(new AppendNodeHandler(this.AppendTreeNode), new object[] { categoryNode5, this.componentTree });
		}
		else
		{
			this.componentTree.Nodes.Add(categoryNode5);
		}
		if (this.HasFile(StringLookup.Get(-1445318836)))
		{
			this.AddComponent(ref texts[1775], ref texts[1776], 0.0, null, false, StringLookup.Get(-1445319495), 5, new string[]
			{
				texts[1769]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445300742)))
		{
			this.AddComponent(ref texts[1769], ref texts[1770], 0.0, new ItemActionHandler(ConfigUtil.ko), false, StringLookup.Get(-1445456916), 5, new string[]
			{
				texts[171]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445304207)))
		{
			this.AddComponent(ref texts[1771], ref texts[1772], 0.0, new ItemActionHandler(ConfigUtil.kn), false, StringLookup.Get(-1445456941), 5, new string[]
			{
				texts[1773],
				texts[1769],
				texts[171]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445303699)))
		{
			this.AddComponent(ref texts[1773], ref texts[1774], 0.0, new ItemActionHandler(ConfigUtil.km), false, StringLookup.Get(-1445303736), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445456959)))
		{
			this.AddComponent(ref texts[1698], ref texts[1699], 0.01, new ItemActionHandler(ConfigUtil.rr), false, string.Empty, 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445457860)))
		{
			this.AddComponent(ref texts[1694], ref texts[1695], 0.0, new ItemActionHandler(ConfigUtil.rp), false, string.Empty, 5, null);
		}
		// Requires the marker and compactMode being off.
		if (this.HasFile(StringLookup.Get(-1445326714)) && !this.compactMode)
		{
			this.AddComponent(ref texts[1661], ref texts[1662], 0.16, new ItemActionHandler(ConfigUtil.js), true, StringLookup.Get(-1445457876), 5, new string[]
			{
				texts[215]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445326822)))
		{
			this.AddComponent(ref texts[1663], ref texts[1664], 0.02, new ItemActionHandler(ConfigUtil.jr), false, StringLookup.Get(-1445457901), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445314896)))
		{
			this.AddComponent(ref texts[1679], ref texts[1680], 0.0, null, false, string.Empty, 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445318500)))
		{
			this.AddComponent(ref texts[1681], ref texts[1682], 0.0, null, false, string.Empty, 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445317744)))
		{
			this.AddComponent(ref texts[1683], ref texts[1684], 0.0, null, false, string.Empty, 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445457908)))
		{
			this.AddComponent(ref texts[1685], ref texts[1686], 0.0, null, false, string.Empty, 5, null);
		}
		// Tested against sourceEntries instead of HasFile.
		if (this.sourceEntries.Contains(StringLookup.Get(-1445457794)))
		{
			this.AddComponent(ref texts[951], ref texts[952], 0.0, new ItemActionHandler(ConfigUtil.ml), false, StringLookup.Get(-1445282908), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445261022)))
		{
			this.AddComponent(ref texts[830], ref texts[831], 0.08, new ItemActionHandler(ConfigUtil.rk), true, StringLookup.Get(-1445260882), 5, new string[]
			{
				texts[273]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445330428)))
		{
			this.AddComponent(ref texts[828], ref texts[829], 0.002, null, false, StringLookup.Get(-1445457747), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445279769)))
		{
			this.AddComponent(ref texts[271], ref texts[272], 0.06, null, true, new string[]
			{
				StringLookup.Get(-1445457776),
				StringLookup.Get(-1445457787),
				StringLookup.Get(-1445457694),
				StringLookup.Get(-1445457710)
			}, 5, new string[]
			{
				texts[547],
				texts[207],
				texts[237]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445289655)))
		{
			this.AddComponent(ref texts[561], ref texts[562], 0.3, null, true, string.Empty, 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445325931)))
		{
			this.AddComponent(ref texts[143], ref texts[144], 0.01, new ItemActionHandler(ConfigUtil.jq), false, StringLookup.Get(-1445325845), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445272573)))
		{
			this.AddComponent(ref texts[245], ref texts[246], 0.02, new ItemActionHandler(ConfigUtil.oj), false, StringLookup.Get(-1445457719), 5, null);
		}
		// Three conditions must all hold: the marker is present, sourceVersion is at least
		// minimumVersion, and compactMode is off.
		if (this.HasFile(StringLookup.Get(-1445294042)) && this.sourceVersion >= this.minimumVersion && !this.compactMode)
		{
			this.AddComponent(ref texts[383], ref texts[384], 0.14, new ItemActionHandler(ConfigUtil.ns), true, StringLookup.Get(-1445293936), 5, new string[]
			{
				texts[191],
				texts[830],
				texts[337],
				texts[532],
				texts[171],
				texts[1744],
				StringLookup.Get(-1445457613)
			});
		}
		if (this.HasFile(StringLookup.Get(-1445457619)))
		{
			this.AddComponent(ref texts[337], ref texts[338], 0.25, new ItemActionHandler(ConfigUtil.rn), true, StringLookup.Get(-1445257919), 5, new string[]
			{
				texts[890]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445457634)))
		{
			this.AddComponent(ref texts[211], ref texts[212], 0.92, null, false, StringLookup.Get(-1445457655), 5, new string[]
			{
				texts[1741],
				texts[1742]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445273548)))
		{
			this.AddComponent(ref texts[249], ref texts[250], 0.4, new ItemActionHandler(ConfigUtil.oo), true, new string[]
			{
				StringLookup.Get(-1445273458),
				StringLookup.Get(-1445457544)
			}, 5, new string[]
			{
				texts[245]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445271659)))
		{
			this.AddComponent(ref texts[241], ref texts[242], 0.15, new ItemActionHandler(ConfigUtil.oh), true, StringLookup.Get(-1445457556), 5, new string[]
			{
				texts[830],
				texts[1741]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445457577)) || this.HasFile(StringLookup.Get(-1445457598)))
		{
			// This entry passes both a string array in the sixth slot and a five-item last array.
			this.AddComponent(ref texts[275], ref texts[276], 1.99, null, true, new string[]
			{
				StringLookup.Get(-1445281761),
				StringLookup.Get(-1445457475)
			}, 5, new string[]
			{
				texts[534],
				texts[307],
				texts[492],
				texts[1746],
				texts[1749]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445320102)))
		{
			this.AddComponent(ref texts[1617], ref texts[1618], 0.0, null, true, new string[]
			{
				StringLookup.Get(-1445457491)
			}, 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445457506)) || this.HasFile(StringLookup.Get(-1445457527)))
		{
			this.AddComponent(ref texts[239], ref texts[240], 0.55, null, true, StringLookup.Get(-1445280956), 5, new string[]
			{
				texts[191],
				texts[275],
				texts[532],
				texts[1746]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445313313)))
		{
			this.AddComponent(ref texts[534], ref texts[535], 0.01, new ItemActionHandler(ConfigUtil.kt), true, StringLookup.Get(-1445313160), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445282934)))
		{
			this.AddComponent(ref texts[455], ref texts[456], 0.12, new ItemActionHandler(ConfigUtil.mm), true, StringLookup.Get(-1445283839), 5, new string[]
			{
				texts[249],
				StringLookup.Get(-1445457436)
			});
		}
		if (this.HasFile(StringLookup.Get(-1445283205)))
		{
			this.AddComponent(ref texts[483], ref texts[484], 0.02, new ItemActionHandler(ConfigUtil.mj), false, StringLookup.Get(-1445283242), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445272140)))
		{
			this.AddComponent(ref texts[247], ref texts[248], 0.3, new ItemActionHandler(ConfigUtil.ol), true, string.Empty, 5, new string[]
			{
				StringLookup.Get(-1445457430)
			});
		}
		if (this.HasFile(StringLookup.Get(-1445292009)))
		{
			this.AddComponent(ref texts[233], ref texts[234], 0.04, new ItemActionHandler(ConfigUtil.ob), false, StringLookup.Get(-1445292032), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445310760)))
		{
			this.AddComponent(ref texts[183], ref texts[184], 0.14, new ItemActionHandler(ConfigUtil.la), false, StringLookup.Get(-1445310496), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445290361)) || this.HasFile(StringLookup.Get(-1445290269)))
		{
			this.AddComponent(ref texts[357], ref texts[358], 1.06, new ItemActionHandler(ConfigUtil.nt), false, StringLookup.Get(-1445457447), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445326551)))
		{
			this.AddComponent(ref texts[147], ref texts[148], 0.07, new ItemActionHandler(ConfigUtil.ju), false, StringLookup.Get(-1445457469), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445238394)))
		{
			this.AddComponent(ref texts[349], ref texts[350], 6.36, new ItemActionHandler(ConfigUtil.ry), false, StringLookup.Get(-1445234883), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445274390)) || this.HasFile(StringLookup.Get(-1445275103)))
		{
			this.AddComponent(ref texts[305], ref texts[306], 0.27, null, false, StringLookup.Get(-1445274199), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445272463)))
		{
			this.AddComponent(ref texts[1687], ref texts[1688], 0.12, new ItemActionHandler(ConfigUtil.ok), true, string.Empty, 5, new string[]
			{
				texts[171]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445454274)) || this.HasFile(StringLookup.Get(-1445454296)) || this.HasFile(StringLookup.Get(-1445454309)))
		{
			this.AddComponent(ref texts[532], ref texts[533], 1.05, new ItemActionHandler(ConfigUtil.lo), true, string.Empty, 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445260131)))
		{
			this.AddComponent(ref texts[327], ref texts[328], 4.35, new ItemActionHandler(ConfigUtil.rg), true, new string[]
			{
				StringLookup.Get(-1445259832),
				StringLookup.Get(-1445260561),
				StringLookup.Get(-1445454218)
			}, 5, new string[]
			{
				texts[249],
				texts[403],
				texts[455],
				StringLookup.Get(-1445454235)
			});
		}
		if (this.HasFile(StringLookup.Get(-1445261300)))
		{
			this.AddComponent(ref texts[331], ref texts[332], 0.02, new ItemActionHandler(ConfigUtil.ri), false, StringLookup.Get(-1445261234), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445304591)))
		{
			this.AddComponent(ref texts[157], ref texts[158], 0.06, new ItemActionHandler(ConfigUtil.kd), false, new string[]
			{
				StringLookup.Get(-1445454249),
				StringLookup.Get(-1445454268),
				StringLookup.Get(-1445454155)
			}, 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445277351)))
		{
			this.AddComponent(ref texts[303], ref texts[304], 0.04, null, true, StringLookup.Get(-1445277254), 5, new string[]
			{
				texts[532]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445277224)))
		{
			this.AddComponent(ref texts[457], ref texts[458], 0.4, null, true, string.Empty, 5, new string[]
			{
				texts[532],
				texts[275],
				StringLookup.Get(-1445457202),
				texts[1762],
				texts[303]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445291157)) || this.HasFile(StringLookup.Get(-1445454149)))
		{
			this.AddComponent(ref texts[536], ref texts[537], 0.08, new ItemActionHandler(ConfigUtil.nz), false, StringLookup.Get(-1445291023), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445454187)))
		{
			this.AddComponent(ref texts[231], ref texts[232], 0.04, new ItemActionHandler(ConfigUtil.oa), false, string.Empty, 5, new string[]
			{
				texts[536]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445287928)) || this.HasFile(StringLookup.Get(-1445287815)))
		{
			this.AddComponent(ref texts[205], ref texts[206], 0.03, null, false, StringLookup.Get(-1445287830), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445291697)))
		{
			this.AddComponent(ref texts[235], ref texts[236], 0.43, new ItemActionHandler(ConfigUtil.oc), false, StringLookup.Get(-1445291557), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445272042)))
		{
			this.AddComponent(ref texts[237], ref texts[238], 0.02, new ItemActionHandler(ConfigUtil.od), false, StringLookup.Get(-1445271956), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445454208)))
		{
			this.AddComponent(ref texts[403], ref texts[404], 0.32, new ItemActionHandler(ConfigUtil.no), true, string.Empty, 5, new string[]
			{
				texts[149],
				StringLookup.Get(-1445454089)
			});
		}
		if (this.HasFile(StringLookup.Get(-1445283189)))
		{
			this.AddComponent(ref texts[485], ref texts[486], 0.01, new ItemActionHandler(ConfigUtil.mk), false, StringLookup.Get(-1445283114), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445287540)))
		{
			this.AddComponent(ref texts[427], ref texts[428], 0.03, null, false, string.Empty, 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445454105)))
		{
			this.AddComponent(ref texts[307], ref texts[308], 0.34, null, false, StringLookup.Get(-1445275014), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445280128)))
		{
			this.AddComponent(ref texts[269], ref texts[270], 0.09, null, false, StringLookup.Get(-1445279759), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445280414)))
		{
			// texts[1429] and texts[1427] in the last array name entries added further down in
			// this category.
			this.AddComponent(ref texts[273], ref texts[274], 1.53, null, true, StringLookup.Get(-1445454121), 5, new string[]
			{
				texts[1437],
				texts[1743],
				texts[1429],
				texts[1427]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445454143)))
		{
			this.AddComponent(ref texts[1429], ref texts[1430], 0.25, null, false, string.Empty, 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445266588)))
		{
			this.AddComponent(ref texts[263], ref texts[264], 31.37, null, false, string.Empty, 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445302805)))
		{
			this.AddComponent(ref texts[169], ref texts[170], 0.05, new ItemActionHandler(ConfigUtil.kl), false, StringLookup.Get(-1445454029), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445267246)))
		{
			this.AddComponent(ref texts[267], ref texts[268], 0.29, null, false, new string[]
			{
				StringLookup.Get(-1445267153),
				StringLookup.Get(-1445454043)
			}, 5, new string[]
			{
				StringLookup.Get(-1445454037)
			});
		}
		if (this.HasFile(StringLookup.Get(-1445296162)))
		{
			this.AddComponent(ref texts[492], ref texts[493], 0.17, new ItemActionHandler(ConfigUtil.mv), false, new string[]
			{
				StringLookup.Get(-1445296992),
				StringLookup.Get(-1445454078)
			}, 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445326612)))
		{
			this.AddComponent(ref texts[145], ref texts[146], 0.05, new ItemActionHandler(ConfigUtil.jt), false, StringLookup.Get(-1445326535), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445307985)))
		{
			this.AddComponent(ref texts[193], ref texts[194], 15.1, new ItemActionHandler(ConfigUtil.lm), false, string.Empty, 5, null);
		}
		// Version window: sourceVersion must be at least minimumVersion and strictly below
		// maximumVersion. A source equal to maximumVersion therefore does not get this entry.
		if (this.HasFile(StringLookup.Get(-1445277490)) && this.sourceVersion >= this.minimumVersion && this.sourceVersion < this.maximumVersion)
		{
			this.AddComponent(ref texts[301], ref texts[302], 0.09, null, false, StringLookup.Get(-1445277429), 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445299808)) && this.sourceVersion >= this.minimumVersion)
		{
			this.AddComponent(ref texts[171], ref texts[172], 0.01, new ItemActionHandler(ConfigUtil.kp), true, StringLookup.Get(-1445299823), 5, new string[]
			{
				texts[1744],
				texts[830]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445453962)))
		{
			this.AddComponent(ref texts[1427], ref texts[1428], 1.16, null, true, string.Empty, 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445453977)))
		{
			this.AddComponent(ref texts[1431], ref texts[1432], 0.0, new ItemActionHandler(ConfigUtil.og), false, string.Empty, 5, null);
		}
		if (this.HasFile(StringLookup.Get(-1445320159)))
		{
			this.AddComponent(ref texts[1637], ref texts[1638], 0.06, null, true, StringLookup.Get(-1445454000), 5, null);
		}
		// Language header, appended seventh and so at index 6, which the loop below addresses as
		// Nodes[6]. Unlike the other headers, it carries texts[376] in its second slot instead of
		// texts[30].
		TreeNode languageNode = new TreeItemNode(ref texts[375], ref texts[376], 0.0, ref this.nodeColor, false, ref texts[30], null);
		if (this.componentTree.InvokeRequired)
		{
			this.componentTree.Invoke(new AppendNodeHandler(this.AppendTreeNode), new object[] { languageNode, this.componentTree });
		}
		else
		{
			this.componentTree.Nodes.Add(languageNode);
		}
		// languageNames is rebuilt from every languageLines line that contains the delimiter
		// string and starts with the prefix string; both strings come from StringLookup.
		this.languageNames.Clear();
		foreach (string line in this.languageLines)
		{
			if (line.IndexOf(StringLookup.Get(-1445258816)) > -1 && line.StartsWith(StringLookup.Get(-1445460254)))
			{
				// The identifier is the text between the first and last occurrence of the
				// delimiter, starting one character after the first. With the first match at index
				// 10 and the last at 14, Substring(11, 3) returns the three characters in between.
				// A line with only one occurrence gives a length of -1, which Substring rejects
				// with an ArgumentOutOfRangeException.
				string languageId = line.Substring(line.IndexOf(StringLookup.Get(-1445258816)) + 1, line.LastIndexOf(StringLookup.Get(-1445258816)) - line.IndexOf(StringLookup.Get(-1445258816)) - 1);
				// Each stored entry is the identifier, then listSeparator, then the name
				// LookupName finds for that identifier in languageLines.
				this.languageNames.Add(string.Concat(languageId, this.listSeparator, this.LookupName(ref this.languageLines, languageId)));
			}
		}
		// languagesChanged is cleared here; nothing in this method sets it back to true.
		this.languagesChanged = false;
		// Second pass over the same lines, this time placing each language under a group node
		// inside the language header.
		foreach (string line in this.languageLines)
		{
			if (line.IndexOf(StringLookup.Get(-1445258816)) > -1 && line.StartsWith(StringLookup.Get(-1445460254)))
			{
				// key is the text before keySeparator with one more character dropped, then
				// trimmed. If keySeparator is at index 7, Substring(0, 6) keeps the first six
				// characters. keySeparator must appear at index 1 or later, because a negative
				// length makes Substring throw.
				string key = line.Substring(0, line.IndexOf(keySeparator) - 1).Trim();
				// fields must hold at least four items, since fields[2] and fields[3] are read
				// unconditionally.
				string[] fields = line.Split(new char[]
				{
					this.listSeparator
				});
				string languageId = line.Substring(line.IndexOf(StringLookup.Get(-1445258816)) + 1, line.LastIndexOf(StringLookup.Get(-1445258816)) - line.IndexOf(StringLookup.Get(-1445258816)) - 1);
				// fields[2] is the default group; fields[3], when non-empty, can replace it.
				string group = fields[2];
				if (fields[3].Length > 0)
				{
					StringCollection sectionLines = new StringCollection();
					// GetSectionLines reads the infLines section named by a lookup prefix plus
					// fields[3]. The replacement only applies if that section lists the key with
					// another lookup prefix in front of it.
					sectionLines.AddRange(this.GetSectionLines(ref this.infLines, StringLookup.Get(-1445239062) + fields[3], string.Empty));
					if (sectionLines.Contains(StringLookup.Get(-1445239254) + key))
					{
						group = fields[3];
					}
				}
				// added records whether the language joined an existing group node, so the code
				// below creates a new group only when none matched.
				bool added = false;
				// Existing groups are matched by the display text GetGroupName returns, not by the
				// raw group key.
				foreach (TreeNode existingGroup in this.componentTree.Nodes[6].Nodes)
				{
					// primaryLanguage and secondaryLanguage never get a child node. When one of
					// them matches an existing group, added stays false and control falls through
					// to the code below. That code skips them again and, for the primary language,
					// records its group name.
					if (existingGroup.Text.Equals(this.GetGroupName(group)) && !this.primaryLanguage.Equals(languageId) && !this.secondaryLanguage.Equals(languageId))
					{
						// childText is a local because TreeItemNode takes its label by ref.
						string childText = this.GetLanguageName(languageId);
						TreeItemNode childNode = new TreeItemNode(ref childText, ref languageId, 0.0, ref this.nodeColor, false, ref texts[30], null);
						if (this.componentTree.InvokeRequired)
						{
							this.componentTree.Invoke(new AddChildNodeHandler(this.AddChildNode), new object[] { existingGroup, childNode });
						}
						else
						{
							existingGroup.Nodes.Add(childNode);
						}
						added = true;
						break;
					}
				}
				if (added)
				{
					continue;
				}
				string groupName = this.GetGroupName(group);
				// A language not yet placed gets a new group node with the language as its only
				// child. The child is attached before the group is inserted, so a single
				// cross-thread call places both.
				if (!this.primaryLanguage.Equals(languageId) && !this.secondaryLanguage.Equals(languageId))
				{
					TreeItemNode newGroup = new TreeItemNode(ref groupName, ref group, 0.0, ref this.nodeColor, false, ref texts[30], null);
					string languageText = this.GetLanguageName(languageId);
					TreeItemNode languageChild = new TreeItemNode(ref languageText, ref languageId, 0.0, ref this.nodeColor, false, ref texts[30], null);
					newGroup.Nodes.Add(languageChild);
					if (this.componentTree.InvokeRequired)
					{
						// InsertTreeNode receives index 6 so that the new group lands under the
						// language header.
						this.componentTree.Invoke(new InsertNodeHandler(this.InsertTreeNode), new object[] { newGroup, this.componentTree, 6 });
					}
					else
					{
						this.componentTree.Nodes[6].Nodes.Add(newGroup);
					}
				}
				else if (this.primaryLanguage.Equals(languageId))
				{
					// primaryLanguageGroup keeps the display name of the primary language's group,
					// whether or not a node for that group exists in the tree.
					this.primaryLanguageGroup = groupName;
				}
			}
		}
		// Extras header at index 7; the AddComponent calls below pass 7.
		TreeNode extrasNode = new TreeItemNode(ref texts[616], ref texts[30], 0.0, ref this.nodeColor, false, ref texts[30], null);
		if (this.componentTree.InvokeRequired)
		{
			this.componentTree.Invoke(new AppendNodeHandler(this.AppendTreeNode), new object[] { extrasNode, this.componentTree });
		}
		else
		{
			this.componentTree.Nodes.Add(extrasNode);
		}
		if (this.HasFile(StringLookup.Get(-1445454001)))
		{
			this.AddComponent(ref texts[1696], ref texts[1697], 0.0, new ItemActionHandler(ConfigUtil.rq), false, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445259085)))
		{
			// texts[149] and texts[133] name entries in category 7 and category 1, so a reference
			// can cross categories.
			this.AddComponent(ref texts[1690], ref texts[1691], 0.08, new ItemActionHandler(ConfigUtil.rs), true, string.Empty, 7, new string[]
			{
				texts[149],
				texts[133]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445453895)))
		{
			this.AddComponent(ref texts[1625], ref texts[1626], 0.0, new ItemActionHandler(ConfigUtil.mt), true, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445316964)))
		{
			this.AddComponent(ref texts[1623], ref texts[1624], 0.0, null, false, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445453932)))
		{
			this.AddComponent(ref texts[1187], ref texts[1188], 0.02, null, true, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445453946)))
		{
			this.AddComponent(ref texts[1189], ref texts[1190], 0.02, null, false, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445453839)))
		{
			this.AddComponent(ref texts[1183], ref texts[1184], 0.05, null, false, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445453854)))
		{
			this.AddComponent(ref texts[1185], ref texts[1186], 0.15, null, true, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445453870)))
		{
			this.AddComponent(ref texts[942], ref texts[943], 0.05, new ItemActionHandler(ConfigUtil.ll), true, string.Empty, 7, new string[]
			{
				texts[930],
				texts[932]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445453875)) || this.HasFile(StringLookup.Get(-1445454792)))
		{
			this.AddComponent(ref texts[335], ref texts[336], 4.0, new ItemActionHandler(ConfigUtil.rl), false, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445294333)))
		{
			this.AddComponent(ref texts[816], ref texts[817], 0.01, new ItemActionHandler(ConfigUtil.ne), true, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445294108)))
		{
			// Several entries in this category share texts[817] as their description.
			this.AddComponent(ref texts[818], ref texts[817], 0.01, new ItemActionHandler(ConfigUtil.ng), true, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445295057)))
		{
			this.AddComponent(ref texts[819], ref texts[817], 0.01, new ItemActionHandler(ConfigUtil.nh), true, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445295002)))
		{
			this.AddComponent(ref texts[820], ref texts[817], 0.01, new ItemActionHandler(ConfigUtil.ni), true, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445294379)))
		{
			this.AddComponent(ref texts[821], ref texts[817], 0.01, new ItemActionHandler(ConfigUtil.nc), true, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445454805)))
		{
			this.AddComponent(ref texts[175], ref texts[176], 0.6, new ItemActionHandler(ConfigUtil.kr), false, new string[]
			{
				StringLookup.Get(-1445313422),
				StringLookup.Get(-1445454842)
			}, 7, new string[]
			{
				texts[1765],
				StringLookup.Get(-1445454731)
			});
		}
		if (this.HasFile(StringLookup.Get(-1445304857)))
		{
			this.AddComponent(ref texts[547], ref texts[548], 1.15, new ItemActionHandler(ConfigUtil.kf), true, StringLookup.Get(-1445454778), 7, new string[]
			{
				texts[133],
				texts[161]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445454773)))
		{
			this.AddComponent(ref texts[323], ref texts[324], 0.08, new ItemActionHandler(ConfigUtil.qu), true, string.Empty, 7, null);
		}
		// Six alternative markers; any one of them adds the entry.
		if (this.HasFile(StringLookup.Get(-1445454683)) || this.HasFile(StringLookup.Get(-1445454704)) || this.HasFile(StringLookup.Get(-1445454718)) || this.HasFile(StringLookup.Get(-1445454595)) || this.HasFile(StringLookup.Get(-1445454616)) || this.HasFile(StringLookup.Get(-1445454629)))
		{
			this.AddComponent(ref texts[602], ref texts[603], 0.8, new ItemActionHandler(ConfigUtil.mz), false, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445454538)))
		{
			this.AddComponent(ref texts[121], ref texts[122], 0.5, null, true, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445454553)))
		{
			this.AddComponent(ref texts[573], ref texts[574], 0.01, new ItemActionHandler(ConfigUtil.mp), true, string.Empty, 7, null);
		}
		// Added when HasFile finds the marker or when sourceFiles contains a second name directly.
		if (this.HasFile(StringLookup.Get(-1445281628)) || this.sourceFiles.Contains(StringLookup.Get(-1445281719)))
		{
			this.AddComponent(ref texts[606], ref texts[607], 1.23, null, true, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445454574)))
		{
			this.AddComponent(ref texts[577], ref texts[578], 0.3, new ItemActionHandler(ConfigUtil.ra), true, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445267505)) || this.HasFile(StringLookup.Get(-1445268343)))
		{
			this.AddComponent(ref texts[538], ref texts[539], 0.74, new ItemActionHandler(ConfigUtil.ow), true, string.Empty, 7, new string[]
			{
				texts[133],
				texts[897],
				texts[1625]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445454579)))
		{
			this.AddComponent(ref texts[897], ref texts[898], 0.2, new ItemActionHandler(ConfigUtil.oe), false, string.Empty, 7, new string[]
			{
				texts[133]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445454472)))
		{
			this.AddComponent(ref texts[528], ref texts[529], 0.03, null, true, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445454485)))
		{
			this.AddComponent(ref texts[518], ref texts[519], 0.1, null, true, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445454522)))
		{
			this.AddComponent(ref texts[325], ref texts[326], 0.29, new ItemActionHandler(ConfigUtil.qy), true, string.Empty, 7, new string[]
			{
				texts[1228]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445454411)))
		{
			// emptyDescription exists because string.Empty is a readonly field and cannot be
			// passed as a ref argument.
			string emptyDescription = string.Empty;
			this.AddComponent(ref texts[1228], ref emptyDescription, 0.09, new ItemActionHandler(ConfigUtil.qz), true, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445296714)))
		{
			this.AddComponent(ref texts[215], ref texts[216], 0.71, new ItemActionHandler(ConfigUtil.mx), true, new string[]
			{
				StringLookup.Get(-1445297359),
				StringLookup.Get(-1445297376)
			}, 7, new string[]
			{
				texts[235]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445322950)) || this.HasFile(StringLookup.Get(-1445454425)))
		{
			this.AddComponent(ref texts[149], ref texts[150], 1.75, new ItemActionHandler(ConfigUtil.jy), true, StringLookup.Get(-1445324128), 7, new string[]
			{
				texts[159]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445454448)))
		{
			this.AddComponent(ref texts[1233], ref texts[1234], 0.5, new ItemActionHandler(ConfigUtil.jw), true, string.Empty, 7, new string[]
			{
				texts[149],
				texts[161]
			});
		}
		// Gated on newerVersion instead of minimumVersion.
		if (this.HasFile(StringLookup.Get(-1445454457)) && this.sourceVersion >= this.newerVersion)
		{
			this.AddComponent(ref texts[141], ref texts[142], 0.38, new ItemActionHandler(ConfigUtil.jp), true, string.Empty, 7, new string[]
			{
				texts[139]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445454350)))
		{
			this.AddComponent(ref texts[569], ref texts[570], 0.2, new ItemActionHandler(ConfigUtil.rm), true, string.Empty, 7, new string[]
			{
				texts[175],
				texts[217],
				texts[149]
			});
		}
		if (this.HasFile(StringLookup.Get(-1445454356)))
		{
			this.AddComponent(ref texts[567], ref texts[568], 0.1, new ItemActionHandler(ConfigUtil.ms), true, string.Empty, 7, null);
		}
		if (this.sourceFiles.Contains(StringLookup.Get(-1445263269)))
		{
			this.AddComponent(ref texts[1419], ref texts[817], 0.01, new ItemActionHandler(ConfigUtil.rb), true, string.Empty, 7, null);
		}
		if (this.sourceFiles.Contains(StringLookup.Get(-1445263212)))
		{
			this.AddComponent(ref texts[1420], ref texts[817], 0.04, new ItemActionHandler(ConfigUtil.rc), true, string.Empty, 7, null);
		}
		if (this.sourceFiles.Contains(StringLookup.Get(-1445262948)) || this.sourceFiles.Contains(StringLookup.Get(-1445262852)))
		{
			this.AddComponent(ref texts[1421], ref texts[817], 0.02, new ItemActionHandler(ConfigUtil.re), true, string.Empty, 7, null);
		}
		if (this.sourceFiles.Contains(StringLookup.Get(-1445262887)))
		{
			this.AddComponent(ref texts[1422], ref texts[817], 0.01, new ItemActionHandler(ConfigUtil.rf), true, string.Empty, 7, null);
		}
		if (this.sourceFiles.Contains(StringLookup.Get(-1445263156)))
		{
			this.AddComponent(ref texts[1438], ref texts[817], 0.1, new ItemActionHandler(ConfigUtil.rd), true, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445294270)))
		{
			this.AddComponent(ref texts[1439], ref texts[817], 0.0, new ItemActionHandler(ConfigUtil.nf), true, string.Empty, 7, null);
		}
		if (this.HasFile(StringLookup.Get(-1445454371)) || this.HasFile(StringLookup.Get(-1445454392)))
		{
			this.AddComponent(ref texts[217], ref texts[218], 0.3, new ItemActionHandler(ConfigUtil.my), true, string.Empty, 7, new string[]
			{
				texts[121]
			});
		}
		// The layout header is filled while still detached from the tree and appended in one step
		// after the scan, so adding its children below needs no Invoke.
		TreeNode layoutNode = new TreeItemNode(ref texts[1245], ref texts[30], 0.0, ref this.nodeColor, false, ref texts[30], null);
		string text = string.Empty;
		string text2 = string.Empty;
		// keyboardEntries is refilled with one item per layout node created below, plus up to two
		// items for the default and system locales after the scan.
		this.keyboardEntries.Clear();
		// savedLines is sized to infLines before any change and is only used in compactMode.
		string[] savedLines = new string[this.infLines.Count];
		// text3 is the suffix appended to every layout label: labelSeparator followed by
		// texts[946] in lower case.
		string text3 = string.Concat(this.labelSeparator, texts[946].ToLowerInvariant());
		// In compactMode, infLines is copied aside and then passed by ref to ConfigUtil.ho. The
		// copy is put back after the scan, so the scan alone sees the changed lines.
		if (this.compactMode)
		{
			this.infLines.CopyTo(savedLines, 0);
			ConfigUtil.ho(ref this.infLines, StringLookup.Get(-1445455304), true, true);
		}
		for (int i = 0; i < this.infLines.Count; i++)
		{
			// Only lines containing the marker string are examined, using the ignoreCase
			// comparison. Every branch takes the locale code as the eight characters starting at
			// index 56, so a matching line shorter than 64 characters makes Substring throw.
			if (this.infLines[i].IndexOf(StringLookup.Get(-1445455327), ignoreCase) > -1)
			{
				// Three line forms are handled. In the first, the delimiter occurs, and the name
				// is taken from between its first and last occurrence and then mapped through
				// LookupName.
				if (this.infLines[i].IndexOf(StringLookup.Get(-1445258816)) > -1)
				{
					text = this.infLines[i].Substring(this.infLines[i].IndexOf(StringLookup.Get(-1445258816)) + 1, this.infLines[i].LastIndexOf(StringLookup.Get(-1445258816)) - this.infLines[i].IndexOf(StringLookup.Get(-1445258816)) - 1);
					text2 = this.infLines[i].Substring(56, 8);
					// Layouts for defaultLocale and systemLocale are skipped here. They get no
					// tree node and are added to keyboardEntries separately after the loop.
					if (text2.Equals(this.defaultLocale, ignoreCase) || text2.Equals(this.systemLocale, ignoreCase))
					{
						continue;
					}
					// text2 becomes the code, listSeparator and the raw name. It is built before
					// LookupName replaces text, so it keeps the unmapped name.
					text2 = string.Concat(text2, this.listSeparator, text);
					text = this.LookupName(ref this.languageLines, text);
				}
				else if (this.infLines[i].LastIndexOf(StringLookup.Get(-1445330342)) > 91)
				{
					// Second form, chosen when another lookup string last occurs beyond index 91.
					// The name is everything after the last listSeparator with surrounding double
					// quotes trimmed, and it is used as is, without LookupName.
					string text4 = this.infLines[i].Substring(this.infLines[i].LastIndexOf(this.listSeparator) + 1);
					text = text4.Trim(new char[]
					{
						'"'
					});
					text2 = this.infLines[i].Substring(56, 8);
					if (text2.Equals(this.defaultLocale, ignoreCase) || text2.Equals(this.systemLocale, ignoreCase))
					{
						continue;
					}
					text2 = string.Concat(text2, this.listSeparator, text);
				}
				else
				{
					// Third form: the text after the last listSeparator, untrimmed, mapped through
					// LookupName like the first form.
					text = this.infLines[i].Substring(this.infLines[i].LastIndexOf(this.listSeparator) + 1);
					text2 = this.infLines[i].Substring(56, 8);
					if (text2.Equals(this.defaultLocale, ignoreCase) || text2.Equals(this.systemLocale, ignoreCase))
					{
						continue;
					}
					text2 = string.Concat(text2, this.listSeparator, text);
					text = this.LookupName(ref this.languageLines, text);
				}
				// The item joins display name, code and raw name with listSeparator. Given code C,
				// raw name R and mapped name N, the item is N, C, R, and the tree node shows N
				// plus text3 with "C, R" as its second value.
				string item = string.Concat(text, this.listSeparator, text2);
				// Lines that produce an identical item are added once. Two lines with the same
				// code but different names both appear.
				if (!this.keyboardEntries.Contains(item))
				{
					this.keyboardEntries.Add(item);
					text += text3;
					TreeNode node = new TreeItemNode(ref text, ref text2, 0.0, ref this.nodeColor, false, ref texts[30], null);
					layoutNode.Nodes.Add(node);
				}
			}
		}
		// The snapshot is restored by emptying infLines and refilling it from savedLines, so the
		// same collection object is kept.
		if (this.compactMode)
		{
			this.infLines.Clear();
			this.infLines.AddRange(savedLines);
		}
		// The default locale is appended only when its name is known, in the shorter two-part form
		// of name, listSeparator, code.
		if (this.defaultLocaleName.Length > 0)
		{
			this.keyboardEntries.Add(string.Concat(this.defaultLocaleName, this.listSeparator, this.defaultLocale));
		}
		// The system locale is appended only when its name differs from the default's and is
		// non-empty, so the same name is not listed twice this way.
		if (!this.systemLocaleName.Equals(this.defaultLocaleName))
		{
			if (this.systemLocaleName.Length > 0)
			{
				this.keyboardEntries.Add(string.Concat(this.systemLocaleName, this.listSeparator, this.systemLocale));
			}
		}
		if (this.componentTree.InvokeRequired)
		{
			this.componentTree.Invoke(new AppendNodeHandler(this.AppendTreeNode), new object[] { layoutNode, this.componentTree });
		}
		else
		{
			this.componentTree.Nodes.Add(layoutNode);
		}
		// Sorted is switched on and then straight back off, so the nodes present now are sorted
		// once and additions made afterwards are not re-sorted. Because the top-level order may
		// change here, the code below locates the folder header by count rather than by a fixed
		// index.
		if (this.componentTree.InvokeRequired)
		{
			this.componentTree.Invoke(new SetSortedHandler(this.SetTreeSorted), new object[] { this.componentTree, true });
		}
		else
		{
			this.componentTree.Sorted = true;
		}
		if (this.componentTree.InvokeRequired)
		{
			this.componentTree.Invoke(new SetSortedHandler(this.SetTreeSorted), new object[] { this.componentTree, false });
		}
		else
		{
			this.componentTree.Sorted = false;
		}
		// Folder header. texts[381] in its second slot is also the description given to every
		// folder entry.
		TreeNode folderNode = new TreeItemNode(ref texts[380], ref texts[381], 0.0, ref this.nodeColor, false, ref texts[30], null);
		if (this.componentTree.InvokeRequired)
		{
			this.componentTree.Invoke(new AppendNodeHandler(this.AppendTreeNode), new object[] { folderNode, this.componentTree });
		}
		else
		{
			this.componentTree.Nodes.Add(folderNode);
		}
		// folderIndex is the position of the header just appended, which at this point is the last
		// top-level node.
		int folderIndex = this.componentTree.Nodes.Count - 1;
		DirectoryInfo directoryInfo = new DirectoryInfo(sourcePath);
		// Only the direct subfolders of sourcePath are listed here; GetDirectorySize measures each
		// one's contents.
		DirectoryInfo[] directories = directoryInfo.GetDirectories();
		for (int i = 0; i < directories.Length; i++)
		{
			DirectoryInfo directoryInfo2 = directories[i];
			// Eleven folder names from StringLookup are excluded, compared with ignoreCase; every
			// other subfolder becomes an entry.
			if (!directoryInfo2.Name.Equals(StringLookup.Get(-1445455341), ignoreCase) && !directoryInfo2.Name.Equals(StringLookup.Get(-1445455354), ignoreCase) && !directoryInfo2.Name.Equals(StringLookup.Get(-1445455243), ignoreCase) && !directoryInfo2.Name.Equals(StringLookup.Get(-1445455260), ignoreCase) && !directoryInfo2.Name.Equals(StringLookup.Get(-1445455249), ignoreCase) && !directoryInfo2.Name.Equals(StringLookup.Get(-1445455277), ignoreCase) && !directoryInfo2.Name.Equals(StringLookup.Get(-1445455289), ignoreCase) && !directoryInfo2.Name.Equals(StringLookup.Get(-1445323704), ignoreCase) && !directoryInfo2.Name.Equals(StringLookup.Get(-1445455285), ignoreCase) && !directoryInfo2.Name.Equals(StringLookup.Get(-1445455175), ignoreCase) && !directoryInfo2.Name.Equals(StringLookup.Get(-1445455186), ignoreCase))
			{
				// The label is the path relative to sourcePath, dropping one extra character for
				// the separator. For a sourcePath of 6 characters and a FullName made of that
				// path, a separator and "extra", Substring(7) yields "extra". This assumes
				// sourcePath has no trailing separator; with one, the first letter of the folder
				// name is cut off.
				string text5 = directoryInfo2.FullName.Substring(sourcePath.Length + 1);
				// The measured size fills the same double slot that fixed entries receive as
				// literals.
				double folderSize = this.GetDirectorySize(directoryInfo2);
				this.AddComponent(ref text5, ref texts[381], folderSize, null, false, string.Empty, folderIndex, null);
			}
		}
		// Re-applies the recorded ticks. Every node at the same two depths scanned at the start
		// whose text is in checkedItems is set to Checked. Nothing is unchecked here, and recorded
		// names no longer present in the tree are ignored.
		foreach (TreeNode treeNode11 in this.componentTree.Nodes)
		{
			foreach (TreeNode treeNode12 in treeNode11.Nodes)
			{
				if (treeNode12.Nodes.Count > 0)
				{
					foreach (TreeNode treeNode13 in treeNode12.Nodes)
					{
						if (checkedItems.Contains(treeNode13.Text))
						{
							this.componentTree.SetCheckState(treeNode13, NodeKind.NodeCheckState.Checked);
						}
					}
				}
				else if (checkedItems.Contains(treeNode12.Text))
				{
					this.componentTree.SetCheckState(treeNode12, NodeKind.NodeCheckState.Checked);
				}
			}
		}
		// checkedItems is reused to collect the text of every top-level header left without
		// children.
		checkedItems.Clear();
		foreach (TreeNode treeNode14 in this.componentTree.Nodes)
		{
			if (treeNode14.Nodes.Count == 0)
			{
				checkedItems.Add(treeNode14.Text);
			}
			// Each second-level node is cast to TreeItemNode here, so a plain TreeNode at that
			// depth would throw InvalidCastException. Entries whose IsFlagged returns true are
			// drawn in flaggedColor.
			foreach (TreeItemNode entry in treeNode14.Nodes)
			{
				if (entry.IsFlagged())
				{
					entry.ForeColor = this.flaggedColor;
				}
			}
		}
		// Empty headers are removed by text, for example the layout header when no infLines line
		// qualified. The inner loop stops at the first match, so enumeration never continues over
		// the collection it has just changed, and one header is removed per collected name.
		for (int i = 0; i < checkedItems.Count; i++)
		{
			foreach (TreeNode treeNode15 in this.componentTree.Nodes)
			{
				if (checkedItems[i].Equals(treeNode15.Text))
				{
					if (this.componentTree.InvokeRequired)
					{
						this.componentTree.Invoke(new RemoveNodeHandler(this.RemoveTreeNode), new object[] { treeNode15, this.componentTree });
						break;
					}
					this.componentTree.Nodes.Remove(treeNode15);
					break;
				}
			}
		}
		// Clearing at the end leaves no names held between calls; the next call collects them
		// afresh.
		checkedItems.Clear();
	}
}

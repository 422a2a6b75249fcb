/*
 * Prunes and rewrites installation lists. RunInstallation is the main pass and runs in stages. It
 * first trims aiu to entries that are not in aid and have a matching file, or, below apc, a line
 * in aig that starts with the name. It then blanks lines in air, aie, aif and ain that match the
 * kept names, rewrites aip, and writes several collections back through SaveList. When aha is set,
 * BuildFileList runs on the trimmed aiu and the kept names' files are deleted from folders under
 * sourcePath. Between stages the value read by avo.bvm is raised by one through avo.aei.
 * WriteProfileFiles edits up to three fixed files and ends the process when none of them matches.
 */
using System;
using System.IO;
using System.Collections.Specialized;
using Microsoft.Win32;
using System.Xml.Serialization;
using LorbeZo;
using Gui;
using System.Security.Cryptography;
using System.Windows.Forms;

public sealed partial class MainForm : Form
{
	/// <summary>
	/// Returns at once when agz is set. Otherwise each key found in aiu passes one or more fixed
	/// names to FileList.va. The checks are independent, so any number of keys can contribute, and
	/// the calls follow the order of the checks. RunInstallation calls this only after it has
	/// trimmed aiu, so only kept names count here.
	/// </summary>
	public void BuildFileList()
	{
		if (agz)
		{
			return;
		}
		// Collects the names returned by bwg for up to three paths under workingFolder. These
		// reach FileList.va before any of the fixed names below.
		StringCollection extraFiles = new StringCollection();
		if (aiu.Contains(StringLookup.btg(-1445237334)))
		{
			extraFiles.AddRange(bwg(workingFolder + StringLookup.btg(-1445441100)));
		}
		if (aiu.Contains(StringLookup.btg(-1445237258)))
		{
			extraFiles.AddRange(bwg(workingFolder + StringLookup.btg(-1445441114)));
		}
		if (aiu.Contains(StringLookup.btg(-1445306933)))
		{
			extraFiles.AddRange(bwg(workingFolder + StringLookup.btg(-1445441136)));
		}
		for (int i = 0; i < extraFiles.Count; i++)
		{
			FileList.va(extraFiles[i]);
		}
		if (aiu.Contains(StringLookup.btg(-1445259188)))
		{
			FileList.va(StringLookup.btg(-1445441146));
		}
		// Here the key itself is the name passed, unlike most checks that map a key to a different
		// name.
		if (aiu.Contains(StringLookup.btg(-1445441055)))
		{
			FileList.va(StringLookup.btg(-1445441055));
		}
		if (aiu.Contains(StringLookup.btg(-1445313622)))
		{
			FileList.va(StringLookup.btg(-1445313622));
		}
		if (aiu.Contains(StringLookup.btg(-1445324399)))
		{
			FileList.va(StringLookup.btg(-1445441072));
		}
		if (aiu.Contains(StringLookup.btg(-1445324454)))
		{
			FileList.va(StringLookup.btg(-1445441087));
		}
		if (aiu.Contains(StringLookup.btg(-1445324363)))
		{
			FileList.va(StringLookup.btg(-1445437892));
		}
		// This key passes two names.
		if (aiu.Contains(StringLookup.btg(-1445324384)))
		{
			FileList.va(StringLookup.btg(-1445437905));
			FileList.va(StringLookup.btg(-1445437928));
		}
		if (aiu.Contains(StringLookup.btg(-1445437941)))
		{
			FileList.va(StringLookup.btg(-1445437829));
		}
		if (aiu.Contains(StringLookup.btg(-1445293742)))
		{
			FileList.va(StringLookup.btg(-1445437872));
		}
		if (aiu.Contains(StringLookup.btg(-1445293747)))
		{
			FileList.va(StringLookup.btg(-1445437874));
		}
		if (aiu.Contains(StringLookup.btg(-1445259845)))
		{
			FileList.va(StringLookup.btg(-1445437765));
			FileList.va(StringLookup.btg(-1445437807));
		}
		if (aiu.Contains(StringLookup.btg(-1445259960)))
		{
			FileList.va(StringLookup.btg(-1445437817));
		}
		if (aiu.Contains(StringLookup.btg(-1445293727)))
		{
			FileList.va(StringLookup.btg(-1445437699));
		}
		if (aiu.Contains(StringLookup.btg(-1445437739)))
		{
			FileList.va(StringLookup.btg(-1445437755));
		}
		if (aiu.Contains(StringLookup.btg(-1445437749)))
		{
			FileList.va(StringLookup.btg(-1445437658));
		}
		if (aiu.Contains(StringLookup.btg(-1445437680)))
		{
			FileList.va(StringLookup.btg(-1445437693));
		}
		if (aiu.Contains(StringLookup.btg(-1445437570)))
		{
			FileList.va(StringLookup.btg(-1445437592));
		}
		if (aiu.Contains(StringLookup.btg(-1445437608)))
		{
			FileList.va(StringLookup.btg(-1445437624));
		}
		if (aiu.Contains(StringLookup.btg(-1445437506)))
		{
			FileList.va(StringLookup.btg(-1445437528));
		}
		if (aiu.Contains(StringLookup.btg(-1445437544)))
		{
			FileList.va(StringLookup.btg(-1445437557));
		}
		if (aiu.Contains(StringLookup.btg(-1445437468)))
		{
			FileList.va(StringLookup.btg(-1445437481));
		}
		if (aiu.Contains(StringLookup.btg(-1445437502)))
		{
			FileList.va(StringLookup.btg(-1445438403));
		}
		if (aiu.Contains(StringLookup.btg(-1445438418)))
		{
			FileList.va(StringLookup.btg(-1445438439));
		}
		if (aiu.Contains(StringLookup.btg(-1445438348)))
		{
			FileList.va(StringLookup.btg(-1445438361));
		}
		if (aiu.Contains(StringLookup.btg(-1445438382)))
		{
			FileList.va(StringLookup.btg(-1445438387));
		}
		if (aiu.Contains(StringLookup.btg(-1445307801)))
		{
			FileList.va(StringLookup.btg(-1445438274));
		}
		if (aiu.Contains(StringLookup.btg(-1445438289)))
		{
			FileList.va(StringLookup.btg(-1445242993));
		}
		if (aiu.Contains(StringLookup.btg(-1445438310)))
		{
			FileList.va(StringLookup.btg(-1445438327));
		}
		if (aiu.Contains(StringLookup.btg(-1445438235)))
		{
			FileList.va(StringLookup.btg(-1445438229));
		}
		if (aiu.Contains(StringLookup.btg(-1445438267)))
		{
			FileList.va(StringLookup.btg(-1445438154));
		}
		if (aiu.Contains(StringLookup.btg(-1445438173)))
		{
			FileList.va(StringLookup.btg(-1445438180));
		}
		if (aiu.Contains(StringLookup.btg(-1445438199)))
		{
			FileList.va(StringLookup.btg(-1445438081));
		}
		if (aiu.Contains(StringLookup.btg(-1445438103)))
		{
			FileList.va(StringLookup.btg(-1445438114));
		}
		if (aiu.Contains(StringLookup.btg(-1445459642)))
		{
			FileList.va(StringLookup.btg(-1445438129));
		}
		if (aiu.Contains(StringLookup.btg(-1445438042)))
		{
			FileList.va(StringLookup.btg(-1445438058));
		}
		if (aiu.Contains(StringLookup.btg(-1445438078)))
		{
			FileList.va(StringLookup.btg(-1445437955));
		}
		// This key is tested again further down with a different name, so its presence passes both
		// names, in two separate places in the order.
		if (aiu.Contains(StringLookup.btg(-1445437996)))
		{
			FileList.va(StringLookup.btg(-1445438010));
		}
		if (aiu.Contains(StringLookup.btg(-1445438915)))
		{
			FileList.va(StringLookup.btg(-1445438930));
		}
		if (aiu.Contains(StringLookup.btg(-1445438972)))
		{
			FileList.va(StringLookup.btg(-1445438858));
		}
		if (aiu.Contains(StringLookup.btg(-1445307612)))
		{
			FileList.va(StringLookup.btg(-1445438867));
		}
		if (aiu.Contains(StringLookup.btg(-1445438908)))
		{
			FileList.va(StringLookup.btg(-1445438794));
		}
		if (aiu.Contains(StringLookup.btg(-1445438803)))
		{
			FileList.va(StringLookup.btg(-1445438817));
		}
		if (aiu.Contains(StringLookup.btg(-1445438730)))
		{
			FileList.va(StringLookup.btg(-1445438751));
		}
		if (aiu.Contains(StringLookup.btg(-1445438759)))
		{
			FileList.va(StringLookup.btg(-1445438773));
		}
		if (aiu.Contains(StringLookup.btg(-1445271791)))
		{
			FileList.va(StringLookup.btg(-1445438686));
		}
		if (aiu.Contains(StringLookup.btg(-1445315159)))
		{
			FileList.va(StringLookup.btg(-1445438689));
		}
		// Each of these two keys passes itself followed by three further names.
		if (aiu.Contains(StringLookup.btg(-1445325206)))
		{
			FileList.va(StringLookup.btg(-1445325206));
			FileList.va(StringLookup.btg(-1445438705));
			FileList.va(StringLookup.btg(-1445438598));
			FileList.va(StringLookup.btg(-1445438635));
		}
		if (aiu.Contains(StringLookup.btg(-1445325185)))
		{
			FileList.va(StringLookup.btg(-1445325185));
			FileList.va(StringLookup.btg(-1445438656));
			FileList.va(StringLookup.btg(-1445438541));
			FileList.va(StringLookup.btg(-1445438546));
		}
		if (aiu.Contains(StringLookup.btg(-1445274929)))
		{
			FileList.va(StringLookup.btg(-1445274925));
		}
		if (aiu.Contains(StringLookup.btg(-1445438567)))
		{
			FileList.va(StringLookup.btg(-1445438583));
		}
		if (aiu.Contains(StringLookup.btg(-1445258431)))
		{
			FileList.va(StringLookup.btg(-1445438472));
		}
		if (aiu.Contains(StringLookup.btg(-1445286738)))
		{
			FileList.va(StringLookup.btg(-1445286729));
		}
		if (aiu.Contains(StringLookup.btg(-1445438485)))
		{
			FileList.va(StringLookup.btg(-1445438523));
		}
		if (aiu.Contains(StringLookup.btg(-1445310662)))
		{
			FileList.va(StringLookup.btg(-1445439438));
		}
		if (aiu.Contains(StringLookup.btg(-1445439453)))
		{
			FileList.va(StringLookup.btg(-1445439458));
		}
		if (aiu.Contains(StringLookup.btg(-1445439369)))
		{
			FileList.va(StringLookup.btg(-1445439390));
		}
		if (aiu.Contains(StringLookup.btg(-1445439405)))
		{
			FileList.va(StringLookup.btg(-1445439410));
		}
		if (aiu.Contains(StringLookup.btg(-1445439297)))
		{
			FileList.va(StringLookup.btg(-1445439318));
		}
		if (aiu.Contains(StringLookup.btg(-1445439358)))
		{
			FileList.va(StringLookup.btg(-1445439235));
		}
		if (aiu.Contains(StringLookup.btg(-1445439275)))
		{
			FileList.va(StringLookup.btg(-1445439296));
		}
		// A second check on a key already tested above. The two checks on the keys at this line,
		// and at the lines just below, add names that differ from those of the earlier checks.
		if (aiu.Contains(StringLookup.btg(-1445437996)))
		{
			FileList.va(StringLookup.btg(-1445439176));
		}
		if (aiu.Contains(StringLookup.btg(-1445439209)))
		{
			FileList.va(StringLookup.btg(-1445439231));
		}
		if (aiu.Contains(StringLookup.btg(-1445439112)))
		{
			FileList.va(StringLookup.btg(-1445439121));
		}
		if (aiu.Contains(StringLookup.btg(-1445438972)))
		{
			FileList.va(StringLookup.btg(-1445439141));
		}
		if (aiu.Contains(StringLookup.btg(-1445307612)))
		{
			FileList.va(StringLookup.btg(-1445439054));
		}
		if (aiu.Contains(StringLookup.btg(-1445439063)))
		{
			FileList.va(StringLookup.btg(-1445439100));
		}
		if (aiu.Contains(StringLookup.btg(-1445438980)))
		{
			FileList.va(StringLookup.btg(-1445438993));
		}
	}

	/// <summary>
	/// Only the three fixed names that have a matching file are processed. Each is loaded with biz,
	/// adjusted according to the two values, and saved back with SaveList.
	/// </summary>
	public static void WriteProfileFiles(string firstValue, string secondValue)
	{
		bool found = false;
		string[] fileNames = new string[]
		{
			StringLookup.btg(-1445320164),
			StringLookup.btg(-1445320178),
			StringLookup.btg(-1445320065)
		};
		for (int i = 0; i < fileNames.Length; i++)
		{
			string fileName = fileNames[i];
			if (MainForm.HasMatchingFile(fileName))
			{
				found = true;
				StringCollection lines = new StringCollection();
				MainForm.biz(fileName, ref lines);
				// The line is left unchanged when secondValue equals LangStrings[1433]. Otherwise
				// bjd is called on a fixed key, and a line built by wrapping secondValue in fixed
				// text is passed to biz along with a third fixed string.
				if (!secondValue.Equals(MainForm.LangStrings[1433]))
				{
					MainForm.bjd(StringLookup.btg(-1445439033), ref lines);
					MainForm.biz(StringLookup.btg(-1445419470) + secondValue + StringLookup.btg(-1445330342), ref lines, StringLookup.btg(-1445419479));
				}
				// When firstValue differs from LangStrings[50], two keys go to bjd. A new line is
				// built only if firstValue is non-empty. For example, an empty firstValue that
				// differs from LangStrings[50] gets the two bjd calls and no replacement line.
				if (!firstValue.Equals(MainForm.LangStrings[50]))
				{
					MainForm.bjd(StringLookup.btg(-1445419515), ref lines);
					MainForm.bjd(StringLookup.btg(-1445419393), ref lines);
					if (firstValue.Length > 0)
					{
						MainForm.biz(StringLookup.btg(-1445419438) + firstValue + StringLookup.btg(-1445330342), ref lines, StringLookup.btg(-1445419479));
					}
				}
				// The save happens for every matching file, even when both values matched their
				// LangStrings entries and nothing was edited.
				MainForm.SaveList(fileName, ref lines);
			}
		}
		// found becomes true only when at least one of the three names matched.
		// Environment.Exit(0) then ends the whole process, not just this form.
		if (!found)
		{
			MessageBox.Show(StringLookup.btg(-1445419343));
			Environment.Exit(0);
		}
	}

	/// <summary>
	/// An entry goes into akx only if it is in neither akx nor aiu. Repeated calls with the same
	/// entry add it once.
	/// </summary>
	private void AddUniqueEntry(string entry)
	{
		if (!akx.Contains(entry) && !aiu.Contains(entry))
		{
			akx.Add(entry);
		}
	}

	public void RunInstallation()
	{
		// ave.Invoke runs biz with ave and amr here; the same call is made with ams at the very
		// end of the method.
		ave.Invoke(new MainForm.SetFontDelegate(biz), new object[]
		{
			ave,
			amr
		});
		avo.aei(0);
		avo.aej(16);
		// This step runs only when options 159 and 149 are set and 1437 is not. Each aiu name with
		// either suffix is collected twice: as is, and with a fixed prefix. Every ais line that
		// starts with one of these sends the first matching string to RemoveEntryFiles, and the
		// break stops further matches for that line.
		if (IsOptionSet(ref textTable[159]) && IsOptionSet(ref textTable[149]) && !IsOptionSet(ref textTable[1437]))
		{
			StringCollection prefixes = new StringCollection();
			for (int j = 0; j < aiu.Count; j++)
			{
				if (aiu[j].EndsWith(StringLookup.btg(-1445284423), MainForm.ignoreCase) || aiu[j].EndsWith(StringLookup.btg(-1445284457), MainForm.ignoreCase))
				{
					prefixes.Add(aiu[j]);
					prefixes.Add(StringLookup.btg(-1445419365) + aiu[j]);
				}
			}
			if (HasMatchingFile(StringLookup.btg(-1445431263)))
			{
				for (int k = 0; k < ais.Count; k++)
				{
					for (int l = 0; l < prefixes.Count; l++)
					{
						if (ais[k].StartsWith(prefixes[l], MainForm.ignoreCase))
						{
							RemoveEntryFiles(prefixes[l]);
							break;
						}
					}
				}
			}
		}
		// The same name goes to FileList.ux with different numbers. It gets 1 when ahg is set. It
		// gets 11 when (ahg and (ahs or not ahb)) or aht, since && binds tighter than ||. It gets
		// 13 when ahg or aht is set and targetBuild is at least apc. For example, ahg=true,
		// ahs=false, ahb=true, aht=false gives 1, plus 13 if the build test passes.
		if (ahg)
		{
			FileList.ux(StringLookup.btg(-1445293066), 1);
		}
		if (ahg && (ahs || !ahb) || aht)
		{
			FileList.ux(StringLookup.btg(-1445293066), 11);
		}
		if (ahg || aht)
		{
			if (targetBuild >= apc)
			{
				FileList.ux(StringLookup.btg(-1445293066), 13);
			}
		}
		if (ayo.Checked)
		{
			if (ahm)
			{
				if (ahg)
				{
					FileList.ux(StringLookup.btg(-1445293066), 2);
				}
				// If the first name has a matching file it gets 3; otherwise a different name gets
				// 4. In both cases the first name then goes to FileList.va.
				if (HasMatchingFile(StringLookup.btg(-1445232858)))
				{
					FileList.ux(StringLookup.btg(-1445232858), 3);
				}
				else
				{
					FileList.ux(StringLookup.btg(-1445232873), 4);
				}
				FileList.va(StringLookup.btg(-1445232858));
			}
			if (agq)
			{
				FileList.ux(StringLookup.btg(-1445443234), 9);
				FileList.va(StringLookup.btg(-1445443234));
			}
			if (ahl)
			{
				FileList.ux(StringLookup.btg(-1445444023), 10);
				FileList.va(StringLookup.btg(-1445444023));
			}
			if (ahn)
			{
				FileList.ux(StringLookup.btg(-1445443213), afz);
				FileList.va(StringLookup.btg(-1445443213));
			}
		}
		// The name used with ux above reaches FileList.va only after all of its ux calls.
		if (ahg || aht)
		{
			FileList.va(StringLookup.btg(-1445293066));
		}
		avo.aei(avo.bvm() + 1);
		StringCollection entries = new StringCollection();
		// Below apc a name is kept only if it is not in aid, not already kept, at most 13
		// characters long, and either has a matching file or starts some aig line (ignoring case).
		// At or above apc there is no length limit and no aig fallback. For example, a
		// 14-character name with a matching file is dropped below apc but kept above it.
		if (targetBuild < apc)
		{
			for (int m = 0; m < aiu.Count; m++)
			{
				if (!aid.Contains(aiu[m]) && !entries.Contains(aiu[m]) && aiu[m].Length <= 13)
				{
					if (HasMatchingFile(aiu[m]))
					{
						entries.Add(aiu[m]);
					}
					else
					{
						for (int n = 0; n < aig.Count; n++)
						{
							if (aig[n].StartsWith(aiu[m], MainForm.ignoreCase))
							{
								entries.Add(aiu[m]);
								break;
							}
						}
					}
				}
			}
		}
		else
		{
			foreach (string name in aiu)
			{
				if (!aid.Contains(name) && !entries.Contains(name) && MainForm.HasMatchingFile(name))
				{
					entries.Add(name);
				}
			}
		}
		// aiu is rebuilt from the kept names, so duplicates and rejected names disappear. Kept
		// names with either suffix are also added to aiz, which is not cleared first, so its
		// earlier content stays.
		aiu.Clear();
		foreach (string kept in entries)
		{
			aiu.Add(kept);
			if (kept.EndsWith(StringLookup.btg(-1445259762), MainForm.ignoreCase) || kept.EndsWith(StringLookup.btg(-1445259663), MainForm.ignoreCase))
			{
				aiz.Add(kept);
			}
		}
		entries.Clear();
		if (MainForm.HasComponent(ref MainForm.LangStrings[1769]))
		{
			aiz.Add(StringLookup.btg(-1445419381));
			aiz.Add(StringLookup.btg(-1445419293));
		}
		// This runs after the trimming, so BuildFileList tests only kept names.
		if (aha)
		{
			BuildFileList();
		}
		avo.aei(avo.bvm() + 1);
		// For each kept name three spellings are tried: the name, the name plus a suffix, and the
		// name with its last character replaced by that suffix. For example, with suffix s, "abcd"
		// gives "abcds" and "abcs".
		if (aha)
		{
			for (int i = 0; i < aiu.Count; i++)
			{
				string fileName = aiu[i];
				string suffixedName = fileName + StringLookup.btg(-1445446493);
				string replacedName = fileName.Substring(0, fileName.Length - 1) + StringLookup.btg(-1445446493);
				// One try covers all deletions for a name. An exception skips that name's
				// remaining deletions only, and the loop moves on to the next name.
				try
				{
					MainForm.DeleteFileIfExists(sourcePath + StringLookup.btg(-1445419323) + fileName);
					MainForm.DeleteFileIfExists(sourcePath + StringLookup.btg(-1445419215) + fileName);
					MainForm.DeleteFileIfExists(sourcePath + StringLookup.btg(-1445419229) + fileName);
					MainForm.DeleteFileIfExists(sourcePath + StringLookup.btg(-1445419246) + fileName);
					MainForm.DeleteFileIfExists(sourcePath + StringLookup.btg(-1445419263) + fileName);
					MainForm.DeleteFileIfExists(sourcePath + StringLookup.btg(-1445419152) + fileName);
					MainForm.DeleteFileIfExists(sourcePath + StringLookup.btg(-1445419161) + fileName);
					MainForm.DeleteFileIfExists(sourcePath + StringLookup.btg(-1445439731) + fileName);
					MainForm.DeleteFileIfExists(sourcePath + StringLookup.btg(-1445439731) + suffixedName);
					MainForm.DeleteFileIfExists(sourcePath + StringLookup.btg(-1445419178) + suffixedName);
					MainForm.DeleteFileIfExists(sourcePath + StringLookup.btg(-1445439731) + replacedName);
					MainForm.DeleteFileIfExists(sourcePath + StringLookup.btg(-1445419178) + replacedName);
					if (includeSecondaryFolders)
					{
						MainForm.DeleteFileIfExists(sourcePath + StringLookup.btg(-1445439713) + fileName);
						MainForm.DeleteFileIfExists(sourcePath + StringLookup.btg(-1445439713) + suffixedName);
						MainForm.DeleteFileIfExists(sourcePath + StringLookup.btg(-1445419200) + suffixedName);
						MainForm.DeleteFileIfExists(sourcePath + StringLookup.btg(-1445439713) + replacedName);
						MainForm.DeleteFileIfExists(sourcePath + StringLookup.btg(-1445419200) + replacedName);
					}
				}
				catch
				{
				}
			}
		}
		avo.aei(avo.bvm() + 1);
		// ahx ensures the insertions below happen once, at the first air line that starts with the
		// fixed prefix.
		ahx = false;
		for (int i = 0; i < air.Count; i++)
		{
			// With auk checked, an air line containing a fixed string is blanked when any child
			// node whose bqz text equals LangStrings[541] is checked in azd. The foreach casts
			// every child to CatalogNode, so each child under azd must be one.
			if (auk.Checked && air[i].IndexOf(StringLookup.btg(-1445419085), MainForm.ignoreCase) > -1)
			{
				foreach (TreeNode parentNode in azd.Nodes)
				{
					foreach (CatalogNode childNode in parentNode.Nodes)
					{
						if (childNode.bqz().Equals(MainForm.LangStrings[541]) && azd.bzp(childNode) == NodeKind.NodeCheckState.Checked)
						{
							air[i] = string.Empty;
							break;
						}
					}
				}
			}
			if (auk.Checked && (air[i].StartsWith(StringLookup.btg(-1445310093), MainForm.ignoreCase) || air[i].StartsWith(StringLookup.btg(-1445419096), MainForm.ignoreCase)))
			{
				foreach (TreeNode parentNode in azd.Nodes)
				{
					foreach (CatalogNode childNode in parentNode.Nodes)
					{
						if (childNode.bqz().Equals(MainForm.LangStrings[1442]) && azd.bzp(childNode) == NodeKind.NodeCheckState.Checked)
						{
							air[i] = string.Empty;
							break;
						}
					}
				}
			}
			if (air[i].StartsWith(StringLookup.btg(-1445419131), MainForm.ignoreCase))
			{
				if (!ahx)
				{
					if (MainForm.HasComponent(ref MainForm.LangStrings[259]))
					{
						if (MainForm.HasMatchingFile(StringLookup.btg(-1445265967)))
						{
							// Every insert goes to i + 1, so a later insert lands before an
							// earlier one. Here the line at 593 ends up directly after the current
							// line and the line at 591 follows it. Likewise the block at 596 and
							// the one at 612 place their lines ahead of those from 581. The loop
							// then visits the inserted lines too, but ahx is already set by then.
							if (targetBuild < apc)
							{
								air.Insert(i + 1, StringLookup.btg(-1445419012));
							}
							else
							{
								if (includeSecondaryFolders)
								{
									air.Insert(i + 1, StringLookup.btg(-1445419051));
								}
								air.Insert(i + 1, StringLookup.btg(-1445419063));
							}
						}
						if (MainForm.HasMatchingFile(StringLookup.btg(-1445265945)))
						{
							if (targetBuild < apc)
							{
								air.Insert(i + 1, StringLookup.btg(-1445419998));
							}
							else
							{
								if (includeSecondaryFolders)
								{
									air.Insert(i + 1, StringLookup.btg(-1445420006));
								}
								air.Insert(i + 1, StringLookup.btg(-1445419907));
							}
						}
					}
					if (MainForm.HasComponent(ref MainForm.LangStrings[349]) && MainForm.HasMatchingFile(StringLookup.btg(-1445444995)))
					{
						if (targetBuild < apc)
						{
							air.Insert(i + 1, StringLookup.btg(-1445419947));
						}
						else
						{
							if (includeSecondaryFolders)
							{
								air.Insert(i + 1, StringLookup.btg(-1445419965));
							}
							air.Insert(i + 1, StringLookup.btg(-1445419868));
						}
					}
					ahx = true;
				}
			}
		}
		// air is saved only when ahg is set; ajh, aji and ajj are each saved under their own flag.
		if (ahg)
		{
			MainForm.SaveList(StringLookup.btg(-1445419886), ref air);
		}
		avo.aei(avo.bvm() + 1);
		if (agx)
		{
			MainForm.SaveList(StringLookup.btg(-1445419891), ref ajh);
		}
		avo.aei(avo.bvm() + 1);
		if (agw)
		{
			MainForm.SaveList(StringLookup.btg(-1445419777), ref aji);
		}
		avo.aei(avo.bvm() + 1);
		if (agy)
		{
			MainForm.SaveList(StringLookup.btg(-1445419798), ref ajj);
		}
		avo.aei(avo.bvm() + 1);
		// Each aie line that starts with a kept name is blanked, and the first match ends the
		// search for that line. After that, aie goes to biz by ref.
		for (int i = 0; i < aie.Count; i++)
		{
			for (int j = 0; j < aiu.Count; j++)
			{
				if (aie[i].StartsWith(aiu[j], MainForm.ignoreCase))
				{
					aie[i] = string.Empty;
					break;
				}
			}
		}
		MainForm.biz(ref aie);
		avo.aei(avo.bvm() + 1);
		// Both branches match entries by name and by the first prefix. Only when includeSecondaryFolders is set is the
		// second prefix matched too.
		if (includeSecondaryFolders)
		{
			// For example, a kept name x adds x, first prefix + x and second prefix + x, and any
			// aif line starting with one of them is blanked.
			entries.Clear();
			for (int i = 0; i < aiu.Count; i++)
			{
				entries.Add(aiu[i]);
				entries.Add(StringLookup.btg(-1445419835) + aiu[i]);
				entries.Add(StringLookup.btg(-1445302815) + aiu[i]);
			}
			for (int i = 0; i < aif.Count; i++)
			{
				for (int j = 0; j < entries.Count; j++)
				{
					if (aif[i].StartsWith(entries[j], MainForm.ignoreCase))
					{
						aif[i] = string.Empty;
						break;
					}
				}
			}
		}
		else
		{
			entries.Clear();
			for (int i = 0; i < aiu.Count; i++)
			{
				entries.Add(aiu[i]);
				entries.Add(StringLookup.btg(-1445419835) + aiu[i]);
			}
			for (int i = 0; i < aif.Count; i++)
			{
				for (int j = 0; j < entries.Count; j++)
				{
					if (aif[i].StartsWith(entries[j], MainForm.ignoreCase))
					{
						aif[i] = string.Empty;
						break;
					}
				}
			}
		}
		entries.Clear();
		MainForm.biz(ref aif);
		avo.aei(avo.bvm() + 1);
		// With option 489 set and ayo checked, aip is copied into amk and refilled. Each line
		// starting with either of two prefixes becomes one fixed line, which is also passed to
		// SetEntryMode first. amk keeps the original lines.
		if (biz(optionsBag, textTable[489]) && ayo.Checked)
		{
			SetEntryMode(StringLookup.btg(-1445419825), 1);
			amk = new string[aip.Count];
			aip.CopyTo(amk, 0);
			aip.Clear();
			for (int i = 0; i < amk.Length; i++)
			{
				if (amk[i].StartsWith(StringLookup.btg(-1445419767), MainForm.ignoreCase) || amk[i].StartsWith(StringLookup.btg(-1445419593), MainForm.ignoreCase))
				{
					aip.Add(StringLookup.btg(-1445419825));
				}
				else
				{
					aip.Add(amk[i]);
				}
			}
		}
		if (ayo.Checked)
		{
			string rawValue = (string)optionsBag.vk(textTable[1022]);
			// The trimmed value is ignored when it is empty or equal to anb.
			string value = rawValue.Trim();
			if (value.Length > 0 && !value.Equals(anb))
			{
				biz(ref aip, StringLookup.btg(-1445434106), value, false);
				SetEntryMode(StringLookup.btg(-1445419522) + value + StringLookup.btg(-1445419580) + value + StringLookup.btg(-1445330342), 1);
				string marker = StringLookup.btg(-1445420509);
				// When the value holds the marker, the marker is replaced with aqw.g() before use.
				// If aqw is null, only the first line is written and nothing is passed to AppendSetting.
				if (value.IndexOf(marker, MainForm.ignoreCase) > -1)
				{
					SetEntryMode(StringLookup.btg(-1445420516) + value + StringLookup.btg(-1445420384), 5);
					if (aqw != null)
					{
						MainForm.biz(ref value, StringLookup.btg(-1445420509), aqw.g());
						AppendSetting(StringLookup.btg(-1445420374) + value + StringLookup.btg(-1445235417), true);
					}
				}
				else
				{
					AppendSetting(StringLookup.btg(-1445420374) + value + StringLookup.btg(-1445235417), true);
				}
			}
		}
		// When ahg or aht is set and aip lacks apa, SetEntryMode receives a fixed line and then
		// apa.
		if ((ahg || aht) && !aip.Contains(apa))
		{
			SetEntryMode(StringLookup.btg(-1445420416), 1);
			SetEntryMode(apa, 1);
		}
		// Every ain line starting with the header prefix is blanked. The blanking goes on through
		// the following lines until one starts with either stop prefix, or the list ends. i
		// advances past the blanked lines, so they are not scanned again. For example, a header at
		// 3 with stop line at 6 blanks 3, 4 and 5, and scanning resumes at 6. The stop tests use
		// the default culture-sensitive, case-sensitive comparison.
		if (biz(optionsBag, textTable[804]) && ayo.Checked)
		{
			byl(StringLookup.btg(-1445420346));
			for (int i = 0; i < ain.Count; i++)
			{
				if (ain[i].StartsWith(StringLookup.btg(-1445420239), MainForm.ignoreCase))
				{
					ain[i] = string.Empty;
					while (ain.Count > i + 1 && !ain[i + 1].StartsWith(StringLookup.btg(-1445322295)) && !ain[i + 1].StartsWith(StringLookup.btg(-1445330350)))
					{
						ain[i + 1] = string.Empty;
						i++;
						if (ain.Count <= i + 1)
						{
							break;
						}
					}
				}
			}
		}
		else
		{
			// Without option 804, only sections whose header starts with the fixed prefix plus a
			// kept aiu name are blanked, with the same stop rule.
			StringCollection sectionPrefixes = new StringCollection();
			for (int i = 0; i < aiu.Count; i++)
			{
				sectionPrefixes.Add(StringLookup.btg(-1445420169) + aiu[i]);
			}
			for (int i = 0; i < ain.Count; i++)
			{
				if (ain[i].StartsWith(StringLookup.btg(-1445420239), MainForm.ignoreCase))
				{
					for (int j = 0; j < sectionPrefixes.Count; j++)
					{
						if (ain[i].StartsWith(sectionPrefixes[j], MainForm.ignoreCase))
						{
							ain[i] = string.Empty;
							while (ain.Count > i + 1 && !ain[i + 1].StartsWith(StringLookup.btg(-1445322295)) && !ain[i + 1].StartsWith(StringLookup.btg(-1445330350)))
							{
								ain[i + 1] = string.Empty;
								i++;
							}
							break;
						}
					}
				}
			}
			sectionPrefixes.Clear();
		}
		avo.aei(avo.bvm() + 1);
		// extraEntries and optionEntries are always saved; primaryEntries is saved only when its
		// file has a match.
		MainForm.SaveList(StringLookup.btg(-1445420109), ref extraEntries);
		avo.aei(avo.bvm() + 1);
		if (MainForm.HasMatchingFile(StringLookup.btg(-1445420115)))
		{
			MainForm.SaveList(StringLookup.btg(-1445420115), ref primaryEntries);
		}
		avo.aei(avo.bvm() + 1);
		MainForm.SaveList(StringLookup.btg(-1445420136), ref optionEntries);
		avo.aei(avo.bvm() + 1);
		// The first folder is removed when it has no subdirectories, even if it still holds files.
		// The other two are removed only when they hold neither subdirectories nor files.
		if (Directory.Exists(sourcePath + StringLookup.btg(-1445420150)) && Directory.GetDirectories(sourcePath + StringLookup.btg(-1445420150)).Length < 1)
		{
			MainForm.DeleteDirectoryForce(sourcePath + StringLookup.btg(-1445420150));
		}
		if (Directory.Exists(sourcePath + StringLookup.btg(-1445295867)) && Directory.GetDirectories(sourcePath + StringLookup.btg(-1445295867)).Length == 0 && Directory.GetFiles(sourcePath + StringLookup.btg(-1445295867)).Length == 0)
		{
			MainForm.DeleteDirectoryForce(sourcePath + StringLookup.btg(-1445295867));
		}
		if (Directory.Exists(sourcePath + StringLookup.btg(-1445295754)) && Directory.GetDirectories(sourcePath + StringLookup.btg(-1445295754)).Length == 0 && Directory.GetFiles(sourcePath + StringLookup.btg(-1445295754)).Length == 0)
		{
			MainForm.DeleteDirectoryForce(sourcePath + StringLookup.btg(-1445295754));
		}
		avo.aei(avo.bvm() + 1);
		entries.Clear();
		ave.Invoke(new MainForm.SetFontDelegate(biz), new object[]
		{
			ave,
			ams
		});
	}

    /// <summary>
    /// Deletes the name from each of the seven folders under sourcePath. It then removes every copy of it
    /// from aih and sets agv only when at least one copy was present.
    /// </summary>
    public static void RemoveEntryFiles(string name)
    {
        MainForm.DeleteFileIfExists(MainForm.sourcePath + StringLookup.btg(-1445419323) + name);
        MainForm.DeleteFileIfExists(MainForm.sourcePath + StringLookup.btg(-1445419215) + name);
        MainForm.DeleteFileIfExists(MainForm.sourcePath + StringLookup.btg(-1445419229) + name);
        MainForm.DeleteFileIfExists(MainForm.sourcePath + StringLookup.btg(-1445419246) + name);
        MainForm.DeleteFileIfExists(MainForm.sourcePath + StringLookup.btg(-1445419263) + name);
        MainForm.DeleteFileIfExists(MainForm.sourcePath + StringLookup.btg(-1445419152) + name);
        MainForm.DeleteFileIfExists(MainForm.sourcePath + StringLookup.btg(-1445419161) + name);
        while (MainForm.aih.Contains(name))
        {
            MainForm.agv = true;
            MainForm.aih.Remove(name);
        }
    }
}

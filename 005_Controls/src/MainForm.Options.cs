/*
 * Turns the form's checkboxes, combo boxes, two tree views and resource flags into the run's
 * working state: boolean flags such as doFScheck, acceptEULA, do_encKey, do_MUI, XPstrip and
 * XPsp1, and the string collections privTerm2, privTerm3, fileCount, selectedItems and
 * pendingItems. Along the way it renames and copies files under nBase, moves a file under temp1,
 * and feeds names to getFileStats and createFileArray. Later steps read flags set by earlier ones:
 * do_encKey feeds do_MUI, keepSettings and the registry block, XPstrip steers the component tree
 * walk, and XPsp1 guards its own block near the end. The two-argument ProcessList simply forwards
 * to a longer overload.
 */
using System;
using System.IO;
using System.Diagnostics;
using System.Collections.Specialized;
using System.Security.Cryptography;
using System.Windows.Forms;

public sealed partial class MainForm : Form
{
 public void ApplyOptions ()
 {
  // doAddonsV is only ever cleared here, when the box is checked but the resource value is not
  // flagged; in every other case it keeps its earlier value.
  if (chkAddonsV.Checked && !IsFlaggedValue (resources.GetValue (optionNames[1485])))
   doAddonsV = false;

  // Reset on each call because the loop below can only set it to true, so a result from an earlier
  // call would otherwise stick.
  doFScheck = false;

  if (chkFileCheck.Checked)
  {
   // Each entry must hold at least one '|', because its second field is used as a file path;
   // GetVersionInfo also requires that path to exist.
   foreach (string s in fileEntries)
   {
    string[] s_split = s.Split('|');
    FileVersionInfo fs_info = FileVersionInfo.GetVersionInfo (s_split[1]);
    // && binds tighter than ||, so this reads (description present and its trimmed text starts
    // with productDescription) or (path ends with the looked-up suffix); the null test keeps Trim
    // from running on a missing description.
    bool isSoftware_WGA = fs_info.FileDescription != null && fs_info.FileDescription.Trim().StartsWith( productDescription ) || s_split[1].EndsWith( StringLookup.Get(-1445430290) );
    // The first entry that matches sets the flag, and break stops the scan there.
    if (IsUpdatePayload(s_split[1]) || isSoftware_WGA)
    {
     doFScheck = true;
     break;
    }
   }
  }

  // When the resource flag is set, the two existing files are first renamed to names that carry
  // their file version, and then replaced by fresh copies from tRoot.
  if( IsFlaggedProperty(resources, optionNames[857]) )
     {
     // Both paths share the base name optionNames[450] under nBase and differ only in the suffix.
     string output1_old = nBase + Path.DirectorySeparatorChar + optionNames[450] + StringLookup.Get(-1445447072);
     string output2_old = nBase + Path.DirectorySeparatorChar + optionNames[450] + StringLookup.Get(-1445433574);

     if( File.Exists(output1_old))
        {
        FileInfo output1 = new FileInfo (output1_old);
        // Attributes are reset to Normal before the move; GetFileVersion in the next line reads
        // the file at its old path, because arguments are evaluated before MoveTo runs.
        File.SetAttributes(output1.FullName, FileAttributes.Normal);
        output1.MoveTo( nBase + Path.DirectorySeparatorChar + optionNames[450] + StringLookup.Get(-1445455086) + GetFileVersion(output1) + StringLookup.Get(-1445430332));
        }

     if( File.Exists(output2_old) )
        {
        FileInfo output2 = new FileInfo (output2_old);
        File.SetAttributes(output2.FullName, FileAttributes.Normal);
        output2.MoveTo( nBase + Path.DirectorySeparatorChar + optionNames[450] + StringLookup.Get(-1445455086) + GetFileVersion(output2) + StringLookup.Get(-1445430328));
        }

     // The templates are copied whether or not the old files existed, and overwrite is true, so an
     // existing target is replaced; a missing template makes File.Copy throw.
     string xpLang1_tmpl = tRoot + optionNames[450] + StringLookup.Get(-1445447072);

     File.Copy( xpLang1_tmpl, nBase + Path.DirectorySeparatorChar + optionNames[450] + StringLookup.Get(-1445447072), true);


     string xpLang2_tmpl = tRoot + optionNames[450] + StringLookup.Get(-1445433574);
     File.Copy( xpLang2_tmpl, nBase + Path.DirectorySeparatorChar + optionNames[450] + StringLookup.Get(-1445433574), true);

     }

  // runSysprepCheck runs on every call, before the checkbox is read.
  runSysprepCheck();
  // break leaves only the inner loop, so RegisterFileName can run once for each top-level node
  // that has a matching checked child.
  if( cbxSysprep.Checked )
     foreach (TreeNode n in tvDrivers.Nodes)
     foreach (CatalogNode m in n.Nodes)
      if (m.GetToolTipText().Equals(optionNames[95]) && tvDrivers.GetStatus(m) == NodeKind.NodeCheckState.Checked)
         {
         RegisterFileName(StringLookup.Get(-1445310293));
         break;
         }

  // acceptEULA starts false and is then set to true by any one of several later steps; nothing
  // after this line sets it back to false.
  acceptEULA = false;
  if( IsFlaggedProperty(resources, optionNames[1486]) && chkAddonsV.Checked )
      acceptEULA = true;
  else if (chkComponents.Checked)
      foreach (TreeNode n in tvComponents.Nodes)
        if( n.Text.Equals(optionNames[373]) || n.Text.Equals(optionNames[616]) )
          if (tvComponents.GetStatus(n) != NodeKind.NodeCheckState.Unchecked )
          {
           acceptEULA = true;
           break;
          }

  // Each privTerm1 line is lowercased and trimmed. It is kept only if it contains dir, lacks the
  // marker string, has no directory separator and starts with neither prefix. Kept lines that are
  // not already in privTerm2 are appended to privTerm3. privTerm3 itself is not checked first, so
  // a repeated line is added again.
  if( chkComponents.Checked && privTerm1.Count > 0 )
    foreach (string s in privTerm1)
    {
    string temp = s.ToLowerInvariant().Trim();
    if( temp.IndexOf(dir) > -1 && temp.IndexOf(StringLookup.Get(-1445258816)) == -1 && temp.IndexOf( Path.DirectorySeparatorChar ) == -1 && !temp.StartsWith( StringLookup.Get(-1445431234) ) && !temp.StartsWith( StringLookup.Get(-1445237342) ) )
      {
      // The line cannot start with this text (tested above), but it may contain it later;
      // everything from there on is cut off. For example, if it is found at index 7, temp becomes
      // its first 7 characters, trimmed.
      if( temp.IndexOf(StringLookup.Get(-1445237342)) > -1 )
        temp = temp.Substring (0, temp.IndexOf( StringLookup.Get(-1445237342) ) ).Trim();

      if (!privTerm2.Contains( temp) )
         {
         if( alwaysEULA.Contains( temp) )
          acceptEULA = true;
         privTerm3.Add (temp);
         }
      }
    }

  // Both calls take the array element by ref. When both succeed, the item moves from pendingItems
  // to selectedItems and acceptEULA is forced on.
  if ( CheckOption(ref optionNames[159]) && HasOption(ref optionNames[149]) )
   {
   pendingItems.Remove(optionNames[159]);
   selectedItems.Add(optionNames[159]);
   acceptEULA = true;
   }

  // This reads (addons checked and second entry selected) or combo disabled, so a disabled
  // cbxMuiLoc makes do_encKey true even with chkAddonsV unchecked.
  do_encKey = chkAddonsV.Checked && cbxMuiLoc.SelectedIndex == 1 || !cbxMuiLoc.Enabled;
  // Because do_encKey is ORed in, do_MUI is always true when do_encKey is true.
  do_MUI = chkComponents.Checked && selectedItems.Count > 0 || do_encKey;
  useDefaultMode = cbxMode.SelectedIndex == 0 && cbxMode.Enabled;
  // keepSettings can only be turned off here, never on.
  keepSettings = keepSettings && do_encKey;
  // XPstrip is true whenever chkAddonsV is unchecked, whatever the resource flag says.
  XPstrip = IsFlaggedProperty(resources, optionNames[633]) || !chkAddonsV.Checked;
  componentsEnabled = chkComponents.Checked;
  XPsp1 = IsFlaggedProperty(resources, optionNames[487]) && chkAddonsV.Checked && HasOption(ref optionNames[321]);

  // This goes through the two-argument overload at the end of the method's class, which passes
  // false for both extra flags.
  if( HasMatchingFile(StringLookup.Get(-1445431263)) )
    ProcessList(StringLookup.Get(-1445431277), ref delFiles);

  // fileCount is rebuilt from scratch on each call: primaryEntry always comes first, and
  // secondaryEntry is added only when it is non-empty.
  fileCount.Clear();
  fileCount.Add(primaryEntry);
  if ( secondaryEntry.Length > 0 )
   fileCount.Add(secondaryEntry);


  // Two top-level groups matter: under optionNames[375], the leaves of qualifying children are
  // resolved to file names; under optionNames[1245], each unchecked leaf key is handed to
  // ConfigUtil.ProcessEntry.
  foreach (TreeNode n in tvComponents.Nodes)
  {
   if (n.Text.Equals(optionNames[375]))
   {
    foreach (TreeNode m in n.Nodes)
    {
     // This reads (child not fully checked) or (child is specialNodeText and XPstrip). For a child
     // that passes, XPstrip takes every leaf; otherwise only unchecked leaves are taken.
     if (tvComponents.GetStatus(m) != NodeKind.NodeCheckState.Checked || m.Text.Equals(specialNodeText) && XPstrip)
      foreach (TreeItemNode w in m.Nodes)
       if (XPstrip || tvComponents.GetStatus( w ) == NodeKind.NodeCheckState.Unchecked)
       {
        string wga_test1 = StringLookup.Get(-1445258798);
        string wga_test2 = StringLookup.Get(-1445431283);
        // The key is wrapped on both sides by the same lookup string, so only a delimited
        // whole-key occurrence in a setup line matches, using comparison.
        string full_name = StringLookup.Get(-1445258816) + w.GetKey() + StringLookup.Get(-1445258816);

        foreach (string s in allSetupStrings)
         if (s.IndexOf(full_name, comparison) > -1)
         {
          // Every matching line is used, not just the first. The text before startDelimiter, minus
          // one extra character, goes into fileCount; for example, a delimiter at index 10 gives
          // Substring(0, 9). startDelimiter must sit at index 1 or later, and the remainder after
          // endDelimiter must contain another endDelimiter, or Substring receives a negative
          // length.
          wga_test1 = s.Substring( 0, s.IndexOf(startDelimiter) - 1 ).Trim();
          fileCount.Add( wga_test1 );
          wga_test2 = s.Substring( s.IndexOf(endDelimiter) + 1 ).Trim();
          // The field between the first and second endDelimiter is wrapped in a prefix and suffix
          // before getFileStats sees it.
          getFileStats(StringLookup.Get(-1445258808) + wga_test2.Substring( 0, wga_test2.IndexOf(endDelimiter)).Trim() + StringLookup.Get(-1445239247) );
         }
       }
    }
   }
   else if (n.Text.Equals(optionNames[1245]))
   {
    foreach (TreeItemNode w in n.Nodes)
     if (tvComponents.GetStatus( w ) == NodeKind.NodeCheckState.Unchecked)
      ConfigUtil.ProcessEntry(w.GetKey());
   }
  }

  // Lines with any of the three prefixes yield two names: the text strictly between the first
  // startDelimiter and the first endDelimiter, and the text after the last endDelimiter, wrapped
  // as above. For example, delimiters at 4 and 9 give Substring(5, 4), the characters 5 to 8.
  foreach (string s in setupLines)
     if( s.StartsWith( StringLookup.Get(-1445431181), comparison) || s.StartsWith(StringLookup.Get(-1445431186), comparison) || s.StartsWith( StringLookup.Get(-1445460341), comparison ) )
      {
      getFileStats( s.Substring( s.IndexOf(startDelimiter) + 1, s.IndexOf(endDelimiter) - s.IndexOf(startDelimiter) - 1 ).Trim());
      getFileStats( StringLookup.Get(-1445258808) + s.Substring( s.LastIndexOf(endDelimiter) + 1 ).Trim() + StringLookup.Get(-1445239247));
      }
     else if (s.StartsWith(StringLookup.Get(-1445431208), comparison))
      getFileStats( s.Substring( s.IndexOf(startDelimiter) + 1).Trim() );


  // Both strings must be non-null; empty ones are skipped.
  if( vServicePack.Length > 0)
   getFileStats( vServicePack );
  if( hotFixW7.Length > 0)
   getFileStats( hotFixW7 );


        // A fixed list of names, handed to createFileArray in one call.
        string[] tweaks = {
          StringLookup.Get(-1445431223), StringLookup.Get(-1445431111), StringLookup.Get(-1445431127), StringLookup.Get(-1445431144), StringLookup.Get(-1445431158)
        , StringLookup.Get(-1445431068), StringLookup.Get(-1445431082), StringLookup.Get(-1445431103), StringLookup.Get(-1445309089), StringLookup.Get(-1445329949)
        , StringLookup.Get(-1445430980), StringLookup.Get(-1445431005), StringLookup.Get(-1445431011), StringLookup.Get(-1445431032), StringLookup.Get(-1445430919)
        , StringLookup.Get(-1445430956), StringLookup.Get(-1445430949), StringLookup.Get(-1445430859), StringLookup.Get(-1445430875), StringLookup.Get(-1445430889)
        , StringLookup.Get(-1445430911), StringLookup.Get(-1445430788), StringLookup.Get(-1445430801), StringLookup.Get(-1445430823), StringLookup.Get(-1445444044)
        , StringLookup.Get(-1445444058), StringLookup.Get(-1445444080), StringLookup.Get(-1445444096), StringLookup.Get(-1445443983), StringLookup.Get(-1445443997)
        , StringLookup.Get(-1445444002), StringLookup.Get(-1445454956), StringLookup.Get(-1445270478), StringLookup.Get(-1445270493), StringLookup.Get(-1445444023)
        , StringLookup.Get(-1445253122), StringLookup.Get(-1445443911), StringLookup.Get(-1445443921), StringLookup.Get(-1445443944), StringLookup.Get(-1445443957)
        , StringLookup.Get(-1445443866), StringLookup.Get(-1445443887), StringLookup.Get(-1445443902), StringLookup.Get(-1445319894), StringLookup.Get(-1445254517)
        , StringLookup.Get(-1445443779), StringLookup.Get(-1445443800), StringLookup.Get(-1445443814), StringLookup.Get(-1445443830), StringLookup.Get(-1445443719)
        , StringLookup.Get(-1445443729), StringLookup.Get(-1445282187), StringLookup.Get(-1445443752), StringLookup.Get(-1445269701), StringLookup.Get(-1445269739)
        , StringLookup.Get(-1445269759), StringLookup.Get(-1445269636), StringLookup.Get(-1445269662), StringLookup.Get(-1445269668), StringLookup.Get(-1445269681)
        , StringLookup.Get(-1445269574), StringLookup.Get(-1445269611), StringLookup.Get(-1445443766), StringLookup.Get(-1445443676), StringLookup.Get(-1445443692)
        , StringLookup.Get(-1445443706), StringLookup.Get(-1445443593), StringLookup.Get(-1445443615), StringLookup.Get(-1445443629), StringLookup.Get(-1445443636)
        , StringLookup.Get(-1445444547), StringLookup.Get(-1445444561), StringLookup.Get(-1445444582), StringLookup.Get(-1445243804), StringLookup.Get(-1445444492)
        , StringLookup.Get(-1445444485), StringLookup.Get(-1445253673), StringLookup.Get(-1445444523), StringLookup.Get(-1445444537), StringLookup.Get(-1445444428)
        , StringLookup.Get(-1445444444), StringLookup.Get(-1445444459), StringLookup.Get(-1445444473), StringLookup.Get(-1445444361), StringLookup.Get(-1445444383)
        , StringLookup.Get(-1445277681), StringLookup.Get(-1445444388), StringLookup.Get(-1445444403), StringLookup.Get(-1445266233), StringLookup.Get(-1445444292)
        , StringLookup.Get(-1445444305), StringLookup.Get(-1445444321), StringLookup.Get(-1445444344), StringLookup.Get(-1445444231), StringLookup.Get(-1445444247)
        , StringLookup.Get(-1445444262), StringLookup.Get(-1445444278), StringLookup.Get(-1445444187), StringLookup.Get(-1445444208), StringLookup.Get(-1445444221)
        , StringLookup.Get(-1445444098), StringLookup.Get(-1445444119), StringLookup.Get(-1445444156), StringLookup.Get(-1445445065), StringLookup.Get(-1445445086)
        , StringLookup.Get(-1445265930), StringLookup.Get(-1445318531), StringLookup.Get(-1445265945), StringLookup.Get(-1445265967), StringLookup.Get(-1445280262)
        , StringLookup.Get(-1445280353), StringLookup.Get(-1445445092), StringLookup.Get(-1445280375), StringLookup.Get(-1445445108), StringLookup.Get(-1445444995)
        , StringLookup.Get(-1445445011), StringLookup.Get(-1445445026), StringLookup.Get(-1445445047), StringLookup.Get(-1445292292), StringLookup.Get(-1445444956)
        , StringLookup.Get(-1445292423), StringLookup.Get(-1445444970), StringLookup.Get(-1445444985), StringLookup.Get(-1445444878), StringLookup.Get(-1445444884)
        , StringLookup.Get(-1445444910), StringLookup.Get(-1445444926), StringLookup.Get(-1445444814), StringLookup.Get(-1445444819), StringLookup.Get(-1445444840)
        , StringLookup.Get(-1445444855), StringLookup.Get(-1445444741), StringLookup.Get(-1445444757), StringLookup.Get(-1445444795), StringLookup.Get(-1445285546)
        , StringLookup.Get(-1445444688), StringLookup.Get(-1445444701), StringLookup.Get(-1445444706), StringLookup.Get(-1445444721), StringLookup.Get(-1445444614)
        , StringLookup.Get(-1445444652), StringLookup.Get(-1445444666), StringLookup.Get(-1445445577), StringLookup.Get(-1445445593), StringLookup.Get(-1445445615)
        , StringLookup.Get(-1445445629), StringLookup.Get(-1445445507), StringLookup.Get(-1445445528), StringLookup.Get(-1445445542), StringLookup.Get(-1445253311)
        , StringLookup.Get(-1445445558), StringLookup.Get(-1445445468), StringLookup.Get(-1445445481), StringLookup.Get(-1445445504), StringLookup.Get(-1445253712)
        , StringLookup.Get(-1445445391), StringLookup.Get(-1445445396), StringLookup.Get(-1445445421), StringLookup.Get(-1445445426), StringLookup.Get(-1445445319)
        , StringLookup.Get(-1445295678), StringLookup.Get(-1445292536), StringLookup.Get(-1445445356), StringLookup.Get(-1445445372), StringLookup.Get(-1445256751)
        , StringLookup.Get(-1445256762), StringLookup.Get(-1445253609), StringLookup.Get(-1445445258), StringLookup.Get(-1445445280), StringLookup.Get(-1445445293)
        , StringLookup.Get(-1445445309), StringLookup.Get(-1445445197), StringLookup.Get(-1445445214), StringLookup.Get(-1445274174), StringLookup.Get(-1445243880)
        , StringLookup.Get(-1445445219), StringLookup.Get(-1445253577), StringLookup.Get(-1445253594), StringLookup.Get(-1445445240), StringLookup.Get(-1445243598)
        , StringLookup.Get(-1445445126), StringLookup.Get(-1445445163), StringLookup.Get(-1445445158), StringLookup.Get(-1445445169), StringLookup.Get(-1445441992)
        , StringLookup.Get(-1445442007), StringLookup.Get(-1445442022), StringLookup.Get(-1445441931), StringLookup.Get(-1445441946), StringLookup.Get(-1445441962)
        , StringLookup.Get(-1445441979), StringLookup.Get(-1445441867), StringLookup.Get(-1445441861), StringLookup.Get(-1445441900), StringLookup.Get(-1445441915)
        , StringLookup.Get(-1445441803), StringLookup.Get(-1445253690), StringLookup.Get(-1445441817), StringLookup.Get(-1445441839), StringLookup.Get(-1445272214)
        , StringLookup.Get(-1445441849), StringLookup.Get(-1445441744), StringLookup.Get(-1445441759), StringLookup.Get(-1445294801), StringLookup.Get(-1445441769)
        , StringLookup.Get(-1445262115), StringLookup.Get(-1445441790), StringLookup.Get(-1445441667), StringLookup.Get(-1445441681), StringLookup.Get(-1445441703)
        , StringLookup.Get(-1445441718), StringLookup.Get(-1445441627), StringLookup.Get(-1445441641), StringLookup.Get(-1445441664), StringLookup.Get(-1445314839)
        , StringLookup.Get(-1445441550), StringLookup.Get(-1445441555), StringLookup.Get(-1445441576), StringLookup.Get(-1445441586), StringLookup.Get(-1445442503)
        , StringLookup.Get(-1445326714), StringLookup.Get(-1445442517), StringLookup.Get(-1445319119), StringLookup.Get(-1445442556), StringLookup.Get(-1445442443)
        , StringLookup.Get(-1445442464), StringLookup.Get(-1445442477), StringLookup.Get(-1445281719), StringLookup.Get(-1445281628), StringLookup.Get(-1445442482)
        , StringLookup.Get(-1445442370), StringLookup.Get(-1445442386), StringLookup.Get(-1445442408), StringLookup.Get(-1445318516), StringLookup.Get(-1445442421)
        , StringLookup.Get(-1445442310), StringLookup.Get(-1445442348), StringLookup.Get(-1445442364), StringLookup.Get(-1445442251), StringLookup.Get(-1445442267)
        , StringLookup.Get(-1445442281), StringLookup.Get(-1445442303), StringLookup.Get(-1445442180), StringLookup.Get(-1445442193), StringLookup.Get(-1445442216)
        , StringLookup.Get(-1445277260), StringLookup.Get(-1445442229), StringLookup.Get(-1445442139), StringLookup.Get(-1445442153), StringLookup.Get(-1445442174)
        , StringLookup.Get(-1445320159), StringLookup.Get(-1445442051), StringLookup.Get(-1445320341), StringLookup.Get(-1445442072), StringLookup.Get(-1445319778)
        , StringLookup.Get(-1445319871), StringLookup.Get(-1445442087), StringLookup.Get(-1445319686), StringLookup.Get(-1445442102), StringLookup.Get(-1445443035)
        , StringLookup.Get(-1445443050), StringLookup.Get(-1445443072), StringLookup.Get(-1445442960), StringLookup.Get(-1445442970), StringLookup.Get(-1445442985)
        , StringLookup.Get(-1445443008), StringLookup.Get(-1445442896), StringLookup.Get(-1445442910), StringLookup.Get(-1445442915), StringLookup.Get(-1445442930)
        , StringLookup.Get(-1445442817), StringLookup.Get(-1445442840), StringLookup.Get(-1445442849), StringLookup.Get(-1445442872), StringLookup.Get(-1445442759)
        , StringLookup.Get(-1445258008), StringLookup.Get(-1445258084), StringLookup.Get(-1445442773), StringLookup.Get(-1445442810), StringLookup.Get(-1445442698)
        , StringLookup.Get(-1445442719), StringLookup.Get(-1445442724), StringLookup.Get(-1445232873), StringLookup.Get(-1445442737), StringLookup.Get(-1445232858)
        , StringLookup.Get(-1445245999), StringLookup.Get(-1445290680), StringLookup.Get(-1445311012), StringLookup.Get(-1445442627), StringLookup.Get(-1445442641)
        , StringLookup.Get(-1445442663), StringLookup.Get(-1445277093), StringLookup.Get(-1445442677), StringLookup.Get(-1445442587), StringLookup.Get(-1445442608)
        , StringLookup.Get(-1445442617), StringLookup.Get(-1445259188), StringLookup.Get(-1445443534), StringLookup.Get(-1445443540), StringLookup.Get(-1445443555)
        , StringLookup.Get(-1445443576), StringLookup.Get(-1445443462), StringLookup.Get(-1445443500), StringLookup.Get(-1445443514), StringLookup.Get(-1445443404)
        , StringLookup.Get(-1445284943), StringLookup.Get(-1445443417), StringLookup.Get(-1445293066), StringLookup.Get(-1445443438), StringLookup.Get(-1445443444)
        , StringLookup.Get(-1445443331), StringLookup.Get(-1445443346), StringLookup.Get(-1445443361), StringLookup.Get(-1445443382), StringLookup.Get(-1445443291)
        , StringLookup.Get(-1445443312), StringLookup.Get(-1445443327), StringLookup.Get(-1445443213), StringLookup.Get(-1445430980), StringLookup.Get(-1445443219)
        , StringLookup.Get(-1445260579), StringLookup.Get(-1445443234), StringLookup.Get(-1445443256), StringLookup.Get(-1445443143), StringLookup.Get(-1445443157)
        , StringLookup.Get(-1445443175), StringLookup.Get(-1445277490), StringLookup.Get(-1445320102), StringLookup.Get(-1445443190), StringLookup.Get(-1445284889)
        , StringLookup.Get(-1445443077), StringLookup.Get(-1445293087), StringLookup.Get(-1445443115), StringLookup.Get(-1445447522), StringLookup.Get(-1445446485)
        , StringLookup.Get(-1445443131), StringLookup.Get(-1445439952), StringLookup.Get(-1445439967), StringLookup.Get(-1445253508), StringLookup.Get(-1445439972)
        , StringLookup.Get(-1445439986), StringLookup.Get(-1445439873), StringLookup.Get(-1445439895), StringLookup.Get(-1445243893), StringLookup.Get(-1445439905)
        , StringLookup.Get(-1445439927), StringLookup.Get(-1445439836), StringLookup.Get(-1445439850), StringLookup.Get(-1445439871), StringLookup.Get(-1445439758)
        , StringLookup.Get(-1445242924), StringLookup.Get(-1445242887)
        };


        createFileArray(tweaks);

        // Registry section lines are added only when do_encKey is false.
        if( !do_encKey )
        {
        string[] tweaksReg = GetSectionLines(ref registryEntries, StringLookup.Get(-1445439764));
        createFileArray(tweaksReg);
        }


        if( chkAddonsV.Checked )
        {

          // StringCollection.Remove deletes only the first occurrence, so the while loop repeats
          // until no copy is left in skipFiles; the name then goes into privTerm2 without a check
          // for one already there.
          if( IsFlaggedProperty(resources, optionNames[87]) )
          {
           while ( skipFiles.Contains(StringLookup.Get(-1445446485)) ){ skipFiles.Remove(StringLookup.Get(-1445446485)); }
           privTerm2.Add(StringLookup.Get(-1445446485));
          }

        // The resource flag picks the direction of a rename between two names under temp1. Set,
        // the new name moves back to the old one; unset, the old one moves to the new one. A move
        // happens only when the source exists and the target does not, so repeat calls change
        // nothing.
        string oldFht = temp1 + StringLookup.Get(-1445439805);
        string newFht = temp1 + StringLookup.Get(-1445439683);
        if( IsFlaggedProperty(resources, optionNames[1235]) )
          {
          if( !File.Exists(oldFht) && File.Exists(newFht) )
            File.Move(newFht, oldFht);
          }
        else
          if( File.Exists(oldFht) && !File.Exists(newFht) )
            File.Move(oldFht, newFht);

        if( IsFlaggedProperty(resources, optionNames[489]) )
          {
          // Four names are appended to privTerm2 without checking for entries already there.
          privTerm2.Add(StringLookup.Get(-1445446522));privTerm2.Add(StringLookup.Get(-1445446416));privTerm2.Add(StringLookup.Get(-1445446430));privTerm2.Add(StringLookup.Get(-1445446436));
          }

        if( XPsp1 )
        {
         // Remove drops one occurrence of each name per pass, and removing an absent value does
         // nothing, so the loop ends once neither name is left in privTerm2; both names are then
         // sent to getFileStats.
         while( privTerm2.Contains(StringLookup.Get(-1445252121)) || privTerm2.Contains(StringLookup.Get(-1445439697)) )
         {
          privTerm2.Remove (StringLookup.Get(-1445439697));privTerm2.Remove( StringLookup.Get(-1445252121) );
         }
         getFileStats( StringLookup.Get(-1445252121) );getFileStats(StringLookup.Get(-1445439697));
        }

        }

        // processed is only ever set to true here, never cleared.
        if( ( atransinst.Items.Count > 0 ) && cbxAddFiles.Checked )
          processed = true;

        // This is the last step, so prepFactory makes acceptEULA true whatever the earlier steps
        // decided.
        if (prepFactory)
          acceptEULA = true;
  }


 /// <summary>
 /// Forwards to the four-argument overload with both extra flags false.
 /// </summary>
 public static void ProcessList( string filename, ref StringCollection list ){ ProcessList( filename, ref list, false, false ); }

}

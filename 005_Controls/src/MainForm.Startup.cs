/*
 * Startup and setup helpers of the main form. They fill string tables from StringLookup, build the
 * property bags shown in the option grids, keep the item list numbered, and act on command-line
 * switches. StringLookup.Get supplies fixed strings keyed by integers, while texts supplies the
 * names, categories, descriptions and defaults of the PropertySpec entries. RenumberListItems and
 * AddNewListItem share ItemData.Names and one label format: a texts prefix, the one-based
 * position, a looked-up separator and the item name. ProcessCommandLine sets the suppressEvents,
 * skipPe, commandLineFlag and autoStart fields, and it may end the process through
 * Environment.Exit.
 */
using System;
using System.IO;
using System.Reflection;
using System.Diagnostics;
using System.ComponentModel;
using System.Windows.Forms;
using CabLib;
using ST = System.Threading;

public sealed partial class MainForm : Form
{
	#region other

	/// <summary>
	/// Rebuilds thirteen string tables from fixed StringLookup keys and empties lookupTable7. Each
	/// table is cleared before it is filled, so calling this again gives the same contents rather
	/// than appending duplicates. Sizes after a call: table1 24, table2 47, table8 22, table3 18,
	/// table4 10, table9 6, table5 26, table10 8, table11 61, table6 44, table12 31, table13 17 and
	/// table14 19.
	/// </summary>
	private void LoadLookupTables()
	{
		// lookupTable7 is only emptied here and gets no entries in this method, so it stays empty
		// until something else fills it.
		lookupTable7.Clear();
		// Entries are added in the order written. Reordering these lines changes the order of the
		// table's contents, not just its set of values.
		lookupTable1.Clear();
		lookupTable1.Add(StringLookup.Get(-1445220983));
		lookupTable1.Add(StringLookup.Get(-1445221805));
		lookupTable1.Add(StringLookup.Get(-1445221595));
		lookupTable1.Add(StringLookup.Get(-1445221568));
		lookupTable1.Add(StringLookup.Get(-1445221405));
		lookupTable1.Add(StringLookup.Get(-1445222381));
		lookupTable1.Add(StringLookup.Get(-1445222311));
		lookupTable1.Add(StringLookup.Get(-1445222258));
		lookupTable1.Add(StringLookup.Get(-1445222110));
		lookupTable1.Add(StringLookup.Get(-1445222053));
		lookupTable1.Add(StringLookup.Get(-1445221946));
		lookupTable1.Add(StringLookup.Get(-1445218695));
		lookupTable1.Add(StringLookup.Get(-1445218639));
		lookupTable1.Add(StringLookup.Get(-1445218678));
		lookupTable1.Add(StringLookup.Get(-1445218444));
		lookupTable1.Add(StringLookup.Get(-1445218370));
		lookupTable1.Add(StringLookup.Get(-1445218336));
		lookupTable1.Add(StringLookup.Get(-1445219286));
		lookupTable1.Add(StringLookup.Get(-1445219235));
		lookupTable1.Add(StringLookup.Get(-1445219200));
		lookupTable1.Add(StringLookup.Get(-1445219125));
		lookupTable1.Add(StringLookup.Get(-1445218970));
		lookupTable1.Add(StringLookup.Get(-1445218926));
		lookupTable1.Add(StringLookup.Get(-1445218865));
		// Same clear-then-add pattern as above, so this table is also rebuilt from scratch on
		// every call.
		lookupTable2.Clear();
		lookupTable2.Add(StringLookup.Get(-1445219598));
		lookupTable2.Add(StringLookup.Get(-1445219548));
		lookupTable2.Add(StringLookup.Get(-1445219473));
		lookupTable2.Add(StringLookup.Get(-1445219438));
		lookupTable2.Add(StringLookup.Get(-1445219387));
		lookupTable2.Add(StringLookup.Get(-1445220201));
		lookupTable2.Add(StringLookup.Get(-1445219999));
		lookupTable2.Add(StringLookup.Get(-1445219903));
		lookupTable2.Add(StringLookup.Get(-1445216607));
		lookupTable2.Add(StringLookup.Get(-1445216398));
		lookupTable2.Add(StringLookup.Get(-1445216318));
		lookupTable2.Add(StringLookup.Get(-1445217031));
		lookupTable2.Add(StringLookup.Get(-1445216880));
		lookupTable2.Add(StringLookup.Get(-1445217720));
		lookupTable2.Add(StringLookup.Get(-1445217534));
		lookupTable2.Add(StringLookup.Get(-1445217320));
		lookupTable2.Add(StringLookup.Get(-1445218140));
		lookupTable2.Add(StringLookup.Get(-1445218042));
		lookupTable2.Add(StringLookup.Get(-1445217826));
		lookupTable2.Add(StringLookup.Get(-1445230955));
		lookupTable2.Add(StringLookup.Get(-1445230889));
		lookupTable2.Add(StringLookup.Get(-1445230829));
		lookupTable2.Add(StringLookup.Get(-1445230753));
		lookupTable2.Add(StringLookup.Get(-1445230693));
		lookupTable2.Add(StringLookup.Get(-1445230656));
		lookupTable2.Add(StringLookup.Get(-1445231457));
		lookupTable2.Add(StringLookup.Get(-1445231274));
		lookupTable2.Add(StringLookup.Get(-1445232102));
		lookupTable2.Add(StringLookup.Get(-1445231934));
		lookupTable2.Add(StringLookup.Get(-1445231629));
		lookupTable2.Add(StringLookup.Get(-1445232512));
		lookupTable2.Add(StringLookup.Get(-1445232235));
		lookupTable2.Add(StringLookup.Get(-1445232175));
		lookupTable2.Add(StringLookup.Get(-1445229027));
		lookupTable2.Add(StringLookup.Get(-1445228967));
		lookupTable2.Add(StringLookup.Get(-1445228923));
		lookupTable2.Add(StringLookup.Get(-1445228710));
		lookupTable2.Add(StringLookup.Get(-1445229537));
		lookupTable2.Add(StringLookup.Get(-1445229350));
		lookupTable2.Add(StringLookup.Get(-1445229179));
		lookupTable2.Add(StringLookup.Get(-1445230007));
		lookupTable2.Add(StringLookup.Get(-1445229697));
		lookupTable2.Add(StringLookup.Get(-1445230569));
		lookupTable2.Add(StringLookup.Get(-1445230297));
		lookupTable2.Add(StringLookup.Get(-1445226953));
		lookupTable2.Add(StringLookup.Get(-1445226938));
		lookupTable2.Add(StringLookup.Get(-1445226794));
		lookupTable8.Clear();
		lookupTable8.Add(StringLookup.Get(-1445226650));
		lookupTable8.Add(StringLookup.Get(-1445226567));
		lookupTable8.Add(StringLookup.Get(-1445226545));
		lookupTable8.Add(StringLookup.Get(-1445227406));
		lookupTable8.Add(StringLookup.Get(-1445227344));
		lookupTable8.Add(StringLookup.Get(-1445227272));
		lookupTable8.Add(StringLookup.Get(-1445227232));
		lookupTable8.Add(StringLookup.Get(-1445227160));
		lookupTable8.Add(StringLookup.Get(-1445227120));
		lookupTable8.Add(StringLookup.Get(-1445227051));
		lookupTable8.Add(StringLookup.Get(-1445227991));
		lookupTable8.Add(StringLookup.Get(-1445227933));
		lookupTable8.Add(StringLookup.Get(-1445227783));
		lookupTable8.Add(StringLookup.Get(-1445227657));
		lookupTable8.Add(StringLookup.Get(-1445227635));
		lookupTable8.Add(StringLookup.Get(-1445228436));
		lookupTable8.Add(StringLookup.Get(-1445228370));
		lookupTable8.Add(StringLookup.Get(-1445228337));
		lookupTable8.Add(StringLookup.Get(-1445228189));
		lookupTable8.Add(StringLookup.Get(-1445228046));
		lookupTable8.Add(StringLookup.Get(-1445224943));
		lookupTable8.Add(StringLookup.Get(-1445224784));
		// Every block from here on follows the same pattern: one Clear, then the keyed lookups in
		// fixed order.
		lookupTable3.Clear();
		lookupTable3.Add(StringLookup.Get(-1445224791));
		lookupTable3.Add(StringLookup.Get(-1445224652));
		lookupTable3.Add(StringLookup.Get(-1445224601));
		lookupTable3.Add(StringLookup.Get(-1445224556));
		lookupTable3.Add(StringLookup.Get(-1445224491));
		lookupTable3.Add(StringLookup.Get(-1445225449));
		lookupTable3.Add(StringLookup.Get(-1445225275));
		lookupTable3.Add(StringLookup.Get(-1445225113));
		lookupTable3.Add(StringLookup.Get(-1445225004));
		lookupTable3.Add(StringLookup.Get(-1445225979));
		lookupTable3.Add(StringLookup.Get(-1445225821));
		lookupTable3.Add(StringLookup.Get(-1445225773));
		lookupTable3.Add(StringLookup.Get(-1445225717));
		lookupTable3.Add(StringLookup.Get(-1445225565));
		lookupTable3.Add(StringLookup.Get(-1445225516));
		lookupTable3.Add(StringLookup.Get(-1445226467));
		lookupTable3.Add(StringLookup.Get(-1445226367));
		lookupTable3.Add(StringLookup.Get(-1445226055));
		lookupTable4.Clear();
		lookupTable4.Add(StringLookup.Get(-1445226027));
		lookupTable4.Add(StringLookup.Get(-1445206524));
		lookupTable4.Add(StringLookup.Get(-1445206296));
		lookupTable4.Add(StringLookup.Get(-1445206186));
		lookupTable4.Add(StringLookup.Get(-1445206116));
		lookupTable4.Add(StringLookup.Get(-1445206050));
		lookupTable4.Add(StringLookup.Get(-1445206995));
		lookupTable4.Add(StringLookup.Get(-1445206954));
		lookupTable4.Add(StringLookup.Get(-1445206791));
		lookupTable4.Add(StringLookup.Get(-1445206782));
		lookupTable9.Clear();
		lookupTable9.Add(StringLookup.Get(-1445206602));
		lookupTable9.Add(StringLookup.Get(-1445206563));
		lookupTable9.Add(StringLookup.Get(-1445207470));
		lookupTable9.Add(StringLookup.Get(-1445207416));
		lookupTable9.Add(StringLookup.Get(-1445207198));
		lookupTable9.Add(StringLookup.Get(-1445208030));
		lookupTable5.Clear();
		lookupTable5.Add(StringLookup.Get(-1445207961));
		lookupTable5.Add(StringLookup.Get(-1445207920));
		lookupTable5.Add(StringLookup.Get(-1445207871));
		lookupTable5.Add(StringLookup.Get(-1445207694));
		lookupTable5.Add(StringLookup.Get(-1445207643));
		lookupTable5.Add(StringLookup.Get(-1445207576));
		lookupTable5.Add(StringLookup.Get(-1445204371));
		lookupTable5.Add(StringLookup.Get(-1445204254));
		lookupTable5.Add(StringLookup.Get(-1445204106));
		lookupTable5.Add(StringLookup.Get(-1445204077));
		lookupTable5.Add(StringLookup.Get(-1445204892));
		lookupTable5.Add(StringLookup.Get(-1445204787));
		lookupTable5.Add(StringLookup.Get(-1445204643));
		lookupTable5.Add(StringLookup.Get(-1445204508));
		lookupTable5.Add(StringLookup.Get(-1445205381));
		lookupTable5.Add(StringLookup.Get(-1445205254));
		lookupTable5.Add(StringLookup.Get(-1445205248));
		lookupTable5.Add(StringLookup.Get(-1445205074));
		lookupTable5.Add(StringLookup.Get(-1445205971));
		lookupTable5.Add(StringLookup.Get(-1445205844));
		lookupTable5.Add(StringLookup.Get(-1445205711));
		lookupTable5.Add(StringLookup.Get(-1445205665));
		lookupTable5.Add(StringLookup.Get(-1445205540));
		lookupTable5.Add(StringLookup.Get(-1445202351));
		lookupTable5.Add(StringLookup.Get(-1445202203));
		lookupTable5.Add(StringLookup.Get(-1445202174));
		lookupTable10.Clear();
		lookupTable10.Add(StringLookup.Get(-1445202106));
		lookupTable10.Add(StringLookup.Get(-1445202044));
		lookupTable10.Add(StringLookup.Get(-1445201960));
		lookupTable10.Add(StringLookup.Get(-1445202938));
		lookupTable10.Add(StringLookup.Get(-1445202765));
		lookupTable10.Add(StringLookup.Get(-1445202693));
		lookupTable10.Add(StringLookup.Get(-1445202649));
		lookupTable10.Add(StringLookup.Get(-1445202607));
		lookupTable11.Clear();
		lookupTable11.Add(StringLookup.Get(-1445202557));
		lookupTable11.Add(StringLookup.Get(-1445203437));
		lookupTable11.Add(StringLookup.Get(-1445203284));
		lookupTable11.Add(StringLookup.Get(-1445203242));
		lookupTable11.Add(StringLookup.Get(-1445203181));
		lookupTable11.Add(StringLookup.Get(-1445203111));
		lookupTable11.Add(StringLookup.Get(-1445202949));
		lookupTable11.Add(StringLookup.Get(-1445203909));
		lookupTable11.Add(StringLookup.Get(-1445203869));
		lookupTable11.Add(StringLookup.Get(-1445203797));
		lookupTable11.Add(StringLookup.Get(-1445203757));
		lookupTable11.Add(StringLookup.Get(-1445203688));
		lookupTable11.Add(StringLookup.Get(-1445203643));
		lookupTable11.Add(StringLookup.Get(-1445203582));
		lookupTable11.Add(StringLookup.Get(-1445203511));
		lookupTable11.Add(StringLookup.Get(-1445200272));
		lookupTable11.Add(StringLookup.Get(-1445200193));
		lookupTable11.Add(StringLookup.Get(-1445200180));
		lookupTable11.Add(StringLookup.Get(-1445200046));
		lookupTable11.Add(StringLookup.Get(-1445199879));
		lookupTable11.Add(StringLookup.Get(-1445200839));
		lookupTable11.Add(StringLookup.Get(-1445200775));
		lookupTable11.Add(StringLookup.Get(-1445200711));
		lookupTable11.Add(StringLookup.Get(-1445200691));
		lookupTable11.Add(StringLookup.Get(-1445200545));
		lookupTable11.Add(StringLookup.Get(-1445200413));
		lookupTable11.Add(StringLookup.Get(-1445201381));
		lookupTable11.Add(StringLookup.Get(-1445201302));
		lookupTable11.Add(StringLookup.Get(-1445201179));
		lookupTable11.Add(StringLookup.Get(-1445201105));
		lookupTable11.Add(StringLookup.Get(-1445201042));
		lookupTable11.Add(StringLookup.Get(-1445200908));
		lookupTable11.Add(StringLookup.Get(-1445201867));
		lookupTable11.Add(StringLookup.Get(-1445201799));
		lookupTable11.Add(StringLookup.Get(-1445201730));
		lookupTable11.Add(StringLookup.Get(-1445201673));
		lookupTable11.Add(StringLookup.Get(-1445201717));
		lookupTable11.Add(StringLookup.Get(-1445201547));
		lookupTable11.Add(StringLookup.Get(-1445201506));
		lookupTable11.Add(StringLookup.Get(-1445214688));
		lookupTable11.Add(StringLookup.Get(-1445214650));
		lookupTable11.Add(StringLookup.Get(-1445214590));
		lookupTable11.Add(StringLookup.Get(-1445214513));
		lookupTable11.Add(StringLookup.Get(-1445214464));
		lookupTable11.Add(StringLookup.Get(-1445214299));
		lookupTable11.Add(StringLookup.Get(-1445214209));
		lookupTable11.Add(StringLookup.Get(-1445215228));
		lookupTable11.Add(StringLookup.Get(-1445215157));
		lookupTable11.Add(StringLookup.Get(-1445215093));
		lookupTable11.Add(StringLookup.Get(-1445214974));
		lookupTable11.Add(StringLookup.Get(-1445214900));
		lookupTable11.Add(StringLookup.Get(-1445214743));
		lookupTable11.Add(StringLookup.Get(-1445215701));
		lookupTable11.Add(StringLookup.Get(-1445215568));
		lookupTable11.Add(StringLookup.Get(-1445215497));
		lookupTable11.Add(StringLookup.Get(-1445215430));
		lookupTable11.Add(StringLookup.Get(-1445215379));
		lookupTable11.Add(StringLookup.Get(-1445215342));
		lookupTable11.Add(StringLookup.Get(-1445215289));
		lookupTable11.Add(StringLookup.Get(-1445216196));
		lookupTable11.Add(StringLookup.Get(-1445216234));
		lookupTable6.Clear();
		lookupTable6.Add(StringLookup.Get(-1445216188));
		lookupTable6.Add(StringLookup.Get(-1445215996));
		lookupTable6.Add(StringLookup.Get(-1445212559));
		lookupTable6.Add(StringLookup.Get(-1445212532));
		lookupTable6.Add(StringLookup.Get(-1445212380));
		lookupTable6.Add(StringLookup.Get(-1445212296));
		lookupTable6.Add(StringLookup.Get(-1445212344));
		lookupTable6.Add(StringLookup.Get(-1445212191));
		lookupTable6.Add(StringLookup.Get(-1445213125));
		lookupTable6.Add(StringLookup.Get(-1445213100));
		lookupTable6.Add(StringLookup.Get(-1445213026));
		lookupTable6.Add(StringLookup.Get(-1445212970));
		lookupTable6.Add(StringLookup.Get(-1445212911));
		lookupTable6.Add(StringLookup.Get(-1445212833));
		lookupTable6.Add(StringLookup.Get(-1445212687));
		lookupTable6.Add(StringLookup.Get(-1445213592));
		lookupTable6.Add(StringLookup.Get(-1445213400));
		lookupTable6.Add(StringLookup.Get(-1445213208));
		lookupTable6.Add(StringLookup.Get(-1445214040));
		lookupTable6.Add(StringLookup.Get(-1445213848));
		lookupTable6.Add(StringLookup.Get(-1445210584));
		lookupTable6.Add(StringLookup.Get(-1445210374));
		lookupTable6.Add(StringLookup.Get(-1445210177));
		lookupTable6.Add(StringLookup.Get(-1445211125));
		lookupTable6.Add(StringLookup.Get(-1445210937));
		lookupTable6.Add(StringLookup.Get(-1445210728));
		lookupTable6.Add(StringLookup.Get(-1445211648));
		lookupTable6.Add(StringLookup.Get(-1445211357));
		lookupTable6.Add(StringLookup.Get(-1445211142));
		lookupTable6.Add(StringLookup.Get(-1445212089));
		lookupTable6.Add(StringLookup.Get(-1445211921));
		lookupTable6.Add(StringLookup.Get(-1445211897));
		lookupTable6.Add(StringLookup.Get(-1445211768));
		lookupTable6.Add(StringLookup.Get(-1445208399));
		lookupTable6.Add(StringLookup.Get(-1445208330));
		lookupTable6.Add(StringLookup.Get(-1445208261));
		lookupTable6.Add(StringLookup.Get(-1445208236));
		lookupTable6.Add(StringLookup.Get(-1445208191));
		lookupTable6.Add(StringLookup.Get(-1445209036));
		lookupTable6.Add(StringLookup.Get(-1445208991));
		lookupTable6.Add(StringLookup.Get(-1445208877));
		lookupTable6.Add(StringLookup.Get(-1445208826));
		lookupTable6.Add(StringLookup.Get(-1445208694));
		lookupTable6.Add(StringLookup.Get(-1445209564));
		lookupTable12.Clear();
		lookupTable12.Add(StringLookup.Get(-1445209500));
		lookupTable12.Add(StringLookup.Get(-1445209394));
		lookupTable12.Add(StringLookup.Get(-1445209182));
		lookupTable12.Add(StringLookup.Get(-1445209985));
		lookupTable12.Add(StringLookup.Get(-1445209819));
		lookupTable12.Add(StringLookup.Get(-1445209658));
		lookupTable12.Add(StringLookup.Get(-1445452038));
		lookupTable12.Add(StringLookup.Get(-1445451875));
		lookupTable12.Add(StringLookup.Get(-1445452613));
		lookupTable12.Add(StringLookup.Get(-1445452476));
		lookupTable12.Add(StringLookup.Get(-1445453295));
		lookupTable12.Add(StringLookup.Get(-1445453182));
		lookupTable12.Add(StringLookup.Get(-1445453098));
		lookupTable12.Add(StringLookup.Get(-1445453031));
		lookupTable12.Add(StringLookup.Get(-1445452950));
		lookupTable12.Add(StringLookup.Get(-1445452872));
		lookupTable12.Add(StringLookup.Get(-1445452861));
		lookupTable12.Add(StringLookup.Get(-1445453808));
		lookupTable12.Add(StringLookup.Get(-1445453727));
		lookupTable12.Add(StringLookup.Get(-1445453643));
		lookupTable12.Add(StringLookup.Get(-1445453669));
		lookupTable12.Add(StringLookup.Get(-1445453585));
		lookupTable12.Add(StringLookup.Get(-1445453470));
		lookupTable12.Add(StringLookup.Get(-1445453399));
		lookupTable12.Add(StringLookup.Get(-1445453354));
		lookupTable12.Add(StringLookup.Get(-1445450231));
		lookupTable12.Add(StringLookup.Get(-1445450089));
		lookupTable12.Add(StringLookup.Get(-1445449908));
		lookupTable12.Add(StringLookup.Get(-1445450737));
		lookupTable12.Add(StringLookup.Get(-1445450530));
		lookupTable12.Add(StringLookup.Get(-1445450390));
		lookupTable13.Clear();
		lookupTable13.Add(StringLookup.Get(-1445451216));
		lookupTable13.Add(StringLookup.Get(-1445451047));
		lookupTable13.Add(StringLookup.Get(-1445450977));
		lookupTable13.Add(StringLookup.Get(-1445450792));
		lookupTable13.Add(StringLookup.Get(-1445451696));
		lookupTable13.Add(StringLookup.Get(-1445451620));
		lookupTable13.Add(StringLookup.Get(-1445451558));
		lookupTable13.Add(StringLookup.Get(-1445451425));
		lookupTable13.Add(StringLookup.Get(-1445448091));
		lookupTable13.Add(StringLookup.Get(-1445447974));
		lookupTable13.Add(StringLookup.Get(-1445447934));
		lookupTable13.Add(StringLookup.Get(-1445447860));
		lookupTable13.Add(StringLookup.Get(-1445447736));
		lookupTable13.Add(StringLookup.Get(-1445448588));
		lookupTable13.Add(StringLookup.Get(-1445448528));
		lookupTable13.Add(StringLookup.Get(-1445448459));
		lookupTable13.Add(StringLookup.Get(-1445448396));
		lookupTable14.Clear();
		lookupTable14.Add(StringLookup.Get(-1445448268));
		lookupTable14.Add(StringLookup.Get(-1445448314));
		lookupTable14.Add(StringLookup.Get(-1445448232));
		lookupTable14.Add(StringLookup.Get(-1445449209));
		lookupTable14.Add(StringLookup.Get(-1445449141));
		lookupTable14.Add(StringLookup.Get(-1445449073));
		lookupTable14.Add(StringLookup.Get(-1445448834));
		lookupTable14.Add(StringLookup.Get(-1445448772));
		lookupTable14.Add(StringLookup.Get(-1445448712));
		lookupTable14.Add(StringLookup.Get(-1445449619));
		lookupTable14.Add(StringLookup.Get(-1445449561));
		lookupTable14.Add(StringLookup.Get(-1445449514));
		lookupTable14.Add(StringLookup.Get(-1445449393));
		lookupTable14.Add(StringLookup.Get(-1445449218));
		lookupTable14.Add(StringLookup.Get(-1445446110));
		lookupTable14.Add(StringLookup.Get(-1445446049));
		lookupTable14.Add(StringLookup.Get(-1445445940));
		lookupTable14.Add(StringLookup.Get(-1445445711));
		lookupTable14.Add(StringLookup.Get(-1445446598));
	}

	/// <summary>
	/// Deletes a file from the directory when a companion file names it. A file's companion is its
	/// own name with the last character dropped, or its full name, in either case followed by the
	/// looked-up suffix. The file is deleted only if that companion exists and
	/// GetReferencedFileName on it returns the file's name, compared with ignoreCaseComparison.
	/// </summary>
	private void DeleteMatchingFiles(string directory)
	{
		// A missing directory is not an error. The method just does nothing.
		if (Directory.Exists(directory))
		{
			DirectoryInfo info = new DirectoryInfo(directory);

			// GetFiles returns an array taken before the loop starts, so deleting files inside the
			// loop does not disturb the enumeration.
			foreach (FileInfo fi in info.GetFiles())
			{
				// Files that already end with the suffix are the companions themselves. They are
				// skipped, so this pass never deletes them.
				if (!fi.Name.EndsWith(StringLookup.Get(-1445446493)))
				{
					// First candidate: the name minus its final character, plus the suffix. For a
					// file named "data.ab" this gives directory + separator + "data.a" + suffix. A
					// one-character name leaves only the suffix after the separator.
					string ax = directory + Path.DirectorySeparatorChar + fi.Name.Substring(0, fi.Name.Length - 1) + StringLookup.Get(-1445446493);
					// Second candidate: the full file name with the suffix appended, e.g.
					// "data.ab" + suffix.
					string ay = directory + Path.DirectorySeparatorChar + fi.Name + StringLookup.Get(-1445446493);
					
					// && binds tighter than ||, so each candidate is checked on its own. The file
					// is deleted if either companion exists and points back to this exact file
					// name. A companion that exists but names some other file does not cause a
					// deletion.
					if (File.Exists(ax) && GetReferencedFileName(ax).Equals(fi.Name, ignoreCaseComparison)
						|| File.Exists(ay) && GetReferencedFileName(ay).Equals(fi.Name, ignoreCaseComparison))
						DeleteFile(fi.FullName);
				}
			}
		}
	}

	/// <summary>
	/// Creates a fresh PropertyBag for the options grid, so any earlier bag and its values are
	/// replaced, not merged. Each spec takes a display name, a value type, a category, a
	/// description and a default from texts. Most use the RuleED or RuleYNR editor type. Three
	/// specs become read-only depending on IsPresent checks against looked-up keys.
	/// </summary>
	private void PopulateOptionsGrid()
	{
		optionsBag = new PropertyBag();
		// The first three entries are plain strings in the texts[1222] category with empty
		// defaults. The third one also has an empty description.
		optionsBag.GetProperties().Add(new PropertySpec(texts[56], typeof(string), texts[1222], texts[1175], string.Empty));
		optionsBag.GetProperties().Add(new PropertySpec(texts[68], typeof(string), texts[1222], texts[401], string.Empty));
		optionsBag.GetProperties().Add(new PropertySpec(texts[1022], typeof(string), texts[1222], string.Empty, string.Empty));
		optionsBag.GetProperties().Add(new PropertySpec(texts[1486], editorValueType, texts[1142], texts[1489], texts[623], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		optionsBag.GetProperties().Add(new PropertySpec(texts[1485], editorValueType, texts[1142], texts[1488], texts[802], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		// This spec is built separately because its read-only flag depends on IsPresent and must
		// be set before it is added.
		PropertySpec spec = new PropertySpec(texts[87], editorValueType, texts[1145], texts[397], texts[1506], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleYNR));
		// The entry is locked when the looked-up key is not present. When the key is present it
		// stays editable with default texts[1506].
		if (!IsPresent(StringLookup.Get(-1445446485)))
			spec.SetAttributes(new Attribute[] { ReadOnlyAttribute.Yes });
		optionsBag.GetProperties().Add(spec);
		spec = new PropertySpec(texts[489], editorValueType, texts[1145], texts[490], texts[1506], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleYNR));
		// Locked only when none of the four looked-up keys is present. Any single one of them
		// being present leaves the entry editable.
		if (!IsPresent(StringLookup.Get(-1445446522)) && !IsPresent(StringLookup.Get(-1445446416)) && !IsPresent(StringLookup.Get(-1445446430)) && !IsPresent(StringLookup.Get(-1445446436)))
			spec.SetAttributes(new Attribute[] { ReadOnlyAttribute.Yes });
		optionsBag.GetProperties().Add(spec);
		optionsBag.GetProperties().Add(new PropertySpec(texts[1487], editorValueType, texts[1146], texts[1490], texts[623], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		optionsBag.GetProperties().Add(new PropertySpec(texts[410], editorValueType, texts[1146], texts[411], texts[623], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		// The default of the next entry depends on the same key that is checked first on the
		// read-only line below: texts[802] when it is present, texts[623] otherwise.
		string defaultValue = IsPresent(StringLookup.Get(-1445446450)) ? texts[802] : texts[623];
		spec = new PropertySpec(texts[1235], editorValueType, texts[1146], texts[601], defaultValue, typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED));
		// Locked when neither of the two keys is present. If only the second key is present, the
		// entry is editable but keeps the texts[623] default chosen above.
		if (!IsPresent(StringLookup.Get(-1445446450)) && !IsPresent(StringLookup.Get(-1445446344)))
			spec.SetAttributes(new Attribute[] { ReadOnlyAttribute.Yes });
		optionsBag.GetProperties().Add(spec);
		optionsBag.GetProperties().Add(new PropertySpec(texts[957], editorValueType, texts[1146], texts[958], texts[623], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		// This entry passes null as its description, unlike the empty strings used in the first
		// three entries.
		optionsBag.GetProperties().Add(new PropertySpec(texts[857], editorValueType, texts[1146], null, texts[802], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		optionsBag.GetProperties().Add(new PropertySpec(texts[487], editorValueType, texts[1146], texts[488], texts[802], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		optionsBag.GetProperties().Add(new PropertySpec(texts[633], editorValueType, texts[375], texts[1383], texts[802], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		optionsBag.GetProperties().Add(new PropertySpec(texts[804], editorValueType, texts[375], texts[805], texts[1506], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleYNR)));
		optionsBag.GetProperties().Add(new PropertySpec(texts[408], editorValueType, texts[1147], texts[409], texts[802], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		optionsBag.GetProperties().Add(new PropertySpec(texts[93], editorValueType, texts[1147], texts[400], texts[802], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		// Called only after every spec is in the bag and before the bag is bound to the grid.
		RefreshOptions();
		// The grid is bound last, so it shows the complete set of properties at once.
		optionsGrid.SelectedObject = optionsBag;
		// Sets the initial choice of the two option combo boxes: index 1 in the first and index 0
		// in the second. These assignments can raise their SelectedIndexChanged handlers.
		optionComboBox1.SelectedIndex = 1;
		optionComboBox2.SelectedIndex = 0;
	}

	/// <summary>
	/// Relabels every row of itemsListView by its current position and rebuilds the shared
	/// ItemData.Names list in the same order. For the row at index 2 named "X", the label becomes
	/// texts[1367] + "3" + the looked-up separator + "X".
	/// </summary>
	private void RenumberListItems()
	{
		// Any exception ends the whole pass silently. A row whose Tag is not an ItemData stops the
		// loop there, leaving later rows with their old labels and Names holding only the earlier
		// names.
		try
		{
			// Names is cleared first so it reflects exactly the rows in the list, in display
			// order, after the loop.
			ItemData.Names.Clear();

			for (int index = 0; index < itemsListView.Items.Count; index++)
			{
				ItemData data = (ItemData)itemsListView.Items[index].Tag;
				// Numbering is one-based (index + 1) and uses the same format AddNewListItem uses
				// for a new row, so both must change together.
				itemsListView.Items[index].Text = texts[1367] + (index + 1).ToString() + StringLookup.Get(-1445446358) + data.GetName();
				ItemData.Names.Add(data.GetName());
				data = null;
			}
		}
		catch { }
	}

	/// <summary>
	/// Appends a new ItemData row to itemsListView, fills it with default properties, and makes it
	/// the only selected and focused row. Nothing is added if the new item's name comes back empty.
	/// </summary>
	private void AddNewListItem()
	{
		// Renumbering first brings ItemData.Names up to date with the current rows before a new
		// ItemData is created.
		RenumberListItems();

		// Clears the secondary list's selection before the new row is selected.
		secondaryListView.SelectedItems.Clear();

		// Create the object and add the properties
		ItemData newTweak = new ItemData();
		// An empty name stops the method with an error box. This return comes before
		// SuspendLayout, so no layout suspension is left open.
		if (newTweak.GetName().Length == 0)
		{
			MessageBox.Show(Owner, StringLookup.Get(-1445446372), texts[624], MessageBoxButtons.OK, MessageBoxIcon.Error);
			return;
		}

		// Create the item
		ListViewItem item = new ListViewItem(texts[1367] + (itemsListView.Items.Count + 1).ToString() + StringLookup.Get(-1445446358) + newTweak.GetName());

		// Setup the object(s)						
		newTweak.GetProperties().Add(new PropertySpec(texts[1302], typeof(string), null, null, String.Empty));
		// Each property is added with a default and then given the same value through SetValue.
		// The bag therefore starts with every value equal to its default.
		newTweak.SetValue(texts[1302], String.Empty);
		newTweak.GetProperties().Add(new PropertySpec(texts[1284], typeof(string), null, null, String.Empty));
		newTweak.SetValue(texts[1284], String.Empty);
		// This property's default and starting value are the generated item name itself.
		newTweak.GetProperties().Add(new PropertySpec(texts[1285], typeof(string), null, null, newTweak.GetName()));
		newTweak.SetValue(texts[1285], newTweak.GetName());
		newTweak.GetProperties().Add(new PropertySpec(texts[1286], typeof(string), null, null, StringLookup.Get(-1445446294)));
		newTweak.SetValue(texts[1286], StringLookup.Get(-1445446294));
		newTweak.GetProperties().Add(new PropertySpec(texts[1287], typeof(string), null, null, String.Empty));
		newTweak.SetValue(texts[1287], String.Empty);
		newTweak.GetProperties().Add(new PropertySpec(texts[1288], typeof(string), null, null, String.Empty));
		newTweak.SetValue(texts[1288], String.Empty);
		newTweak.GetProperties().Add(new PropertySpec(texts[1371], typeof(string), null, null, String.Empty));
		newTweak.SetValue(texts[1371], String.Empty);
		newTweak.GetProperties().Add(new PropertySpec(texts[1289], typeof(string), null, null, String.Empty));
		newTweak.SetValue(texts[1289], String.Empty);
		// This property uses the RuleNB editor type, with texts[1291] as its default and starting
		// value.
		newTweak.GetProperties().Add(new PropertySpec(texts[1290], typeof(string), null, null, texts[1291], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleNB)));
		newTweak.SetValue(texts[1290], texts[1291]);
		newTweak.GetProperties().Add(new PropertySpec(texts[1294], typeof(string), null, null, StringLookup.Get(-1445446330)));
		newTweak.SetValue(texts[1294], StringLookup.Get(-1445446330));
		// This property uses the RuleIPX editor type, with texts[1296] as its default and starting
		// value.
		newTweak.GetProperties().Add(new PropertySpec(texts[1295], typeof(string), null, null, texts[1296], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleIPX)));
		newTweak.SetValue(texts[1295], texts[1296]);

		// The ItemData rides in the row's Tag. RenumberListItems casts Tag back to ItemData, so
		// every row must carry one.
		item.Tag = newTweak;

		// Layout is suspended while the row is added and selection moves, then resumed at the end
		// of the method.
		itemsListView.SuspendLayout();

		// add the item
		itemsListView.SelectedItems.Clear();
		itemsListView.Items.Add(item);
		// True when the list holds at least two rows after the add, so a previous last row exists
		// at Count - 2. With 3 rows, row 1 loses focus and selection and row 2 gains them.
		if (itemsListView.Items.Count - 1 > 0)
		{
			itemsListView.Items[itemsListView.Items.Count - 2].Focused = false;
			itemsListView.Items[itemsListView.Items.Count - 2].Selected = false;
		}
		itemsListView.Items[itemsListView.Items.Count - 1].Focused = true;
		itemsListView.Items[itemsListView.Items.Count - 1].Selected = true;
		// Scrolls the list so the newly added last row is visible.
		itemsListView.EnsureVisible(itemsListView.Items.Count - 1);
		itemsListView.ResumeLayout();			
	}

	/// <summary>
	/// Rebuilds the secondary bag with eleven specs in three categories: two in texts[1375], three
	/// in texts[1376] and six in texts[1377]. It then sets each value to its declared default,
	/// texts[802] or texts[623].
	/// </summary>
	private void ResetSecondaryProperties()
	{
		// Clearing first keeps repeated calls from stacking duplicate specs.
		secondaryBag.GetProperties().Clear();
		secondaryBag.GetProperties().Add(new PropertySpec(texts[1273], editorValueType, texts[1375], string.Empty, texts[802], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		secondaryBag.GetProperties().Add(new PropertySpec(texts[433], editorValueType, texts[1375], string.Empty, texts[623], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		secondaryBag.GetProperties().Add(new PropertySpec(texts[1275], editorValueType, texts[1376], string.Empty, texts[802], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		secondaryBag.GetProperties().Add(new PropertySpec(texts[231], editorValueType, texts[1376], string.Empty, texts[802], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		secondaryBag.GetProperties().Add(new PropertySpec(texts[1277], editorValueType, texts[1376], string.Empty, texts[623], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		secondaryBag.GetProperties().Add(new PropertySpec(texts[1278], editorValueType, texts[1377], string.Empty, texts[802], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		secondaryBag.GetProperties().Add(new PropertySpec(texts[1279], editorValueType, texts[1377], string.Empty, texts[623], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		secondaryBag.GetProperties().Add(new PropertySpec(texts[1280], editorValueType, texts[1377], string.Empty, texts[623], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		secondaryBag.GetProperties().Add(new PropertySpec(texts[1281], editorValueType, texts[1377], string.Empty, texts[623], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		secondaryBag.GetProperties().Add(new PropertySpec(texts[1282], editorValueType, texts[1377], string.Empty, texts[623], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		secondaryBag.GetProperties().Add(new PropertySpec(texts[1283], editorValueType, texts[1377], string.Empty, texts[623], typeof(System.Drawing.Design.UITypeEditor), typeof(RuleED)));
		// The SetValue calls repeat the defaults given above one for one. A default changed in one
		// place must also be changed in the other, or the starting value and the default will
		// differ.
		secondaryBag.SetValue(texts[1273], texts[802]);
		secondaryBag.SetValue(texts[433], texts[623]);
		secondaryBag.SetValue(texts[1275], texts[802]);
		secondaryBag.SetValue(texts[231], texts[802]);
		secondaryBag.SetValue(texts[1277], texts[623]);
		secondaryBag.SetValue(texts[1278], texts[802]);
		secondaryBag.SetValue(texts[1279], texts[623]);
		secondaryBag.SetValue(texts[1280], texts[623]);
		secondaryBag.SetValue(texts[1281], texts[623]);
		secondaryBag.SetValue(texts[1282], texts[623]);
		secondaryBag.SetValue(texts[1283], texts[623]);
	}

	/// <summary>
	/// Changes the current process's priority class, but only while activeSession is set. Levels 0
	/// to 4 map to High, AboveNormal, Normal, BelowNormal and Idle. Any other number leaves the
	/// priority unchanged but still refocuses the page.
	/// </summary>
	public void SetProcessPriority(int level)
	{
		if (activeSession != null)
		{
			// Setting PriorityClass can throw, for example when the process lacks the rights for a
			// higher class. The catch ignores that, and then the refocus step is also skipped.
			try
			{
				Process current = Process.GetCurrentProcess();
				if (level == 0)
					current.PriorityClass = ProcessPriorityClass.High;
				if (level == 1)
					current.PriorityClass = ProcessPriorityClass.AboveNormal;
				if (level == 2)
					current.PriorityClass = ProcessPriorityClass.Normal;
				if (level == 3)
					current.PriorityClass = ProcessPriorityClass.BelowNormal;
				if (level == 4)
					current.PriorityClass = ProcessPriorityClass.Idle;
                
				// Returns keyboard focus to the page host's focus target after the change.
				pageHost.FocusTarget.Focus();
			}
			catch {}
		}
	}

	protected override void Dispose(bool disposing)
	{
		// Disposes the designer components container only on an explicit dispose, then lets the
		// base Form release its own resources.
		if (disposing && components != null)
			components.Dispose();
		base.Dispose(disposing);
	}

	/// <summary>
	/// Reads commandLineArgs and applies the recognised switches in a fixed order: source folder,
	/// two flag switches, auto start, then preset. Any recognised switch sets handled. If arguments
	/// exist but none is recognised, an information box is shown and the process exits with code 0.
	/// </summary>
	private void ProcessCommandLine()
	{
		// Events are re-enabled at entry. This also covers an empty command line, where the method
		// does nothing else.
		suppressEvents = false;
		if (commandLineArgs.Length > 0)
		{
			bool handled = false;
			CommandLineArgs csp = new CommandLineArgs(commandLineArgs);

			// The source switch is handled first, because the preset step below needs the source
			// folder already loaded.
			if (csp.GetValue(StringLookup.Get(-1445246196)) != null)
			{
				handled = true;
				pageHost.Begin();
				string sourcePath = csp.GetValue(StringLookup.Get(-1445246196));
				sourcePathTextBox.Text = sourcePath;
				// Events are suppressed only around LoadSourceFolder, so setting up the folder
				// does not trigger the form's change handlers.
				suppressEvents = true;
				LoadSourceFolder(false);
				suppressEvents = false;
				// If the loaded value in node 5 of bfq does not match the requested path,
				// processing stops here. The remaining switches are ignored and the
				// unrecognised-arguments check is skipped.
				if (!sourcePathTextBox.Text.Equals(((LabelProvider)bfq.Nodes[5]).Value))
					return;
			}
			// skip pe
			handled |= skipPe = (csp.GetValue(StringLookup.Get(-1445446219)) != null);
			// Same pattern: commandLineFlag records whether this switch was given and also counts
			// as handled.
			handled |= commandLineFlag = (csp.GetValue(StringLookup.Get(-1445446213)) != null);
			// auto start
			if (csp.GetValue(StringLookup.Get(-1445446227)) != null)
			{
				handled = true;
				// Auto start needs a specific file in appDirectory. Without it a message naming
				// the directory is shown, autoStart stays as it was, and the switch still counts
				// as handled.
				if (File.Exists(appDirectory + StringLookup.Get(-1445446253)))
				{
					autoStartFile = appDirectory + StringLookup.Get(-1445446253);
					autoStart = true;
				}
				else
					MessageBox.Show(StringLookup.Get(-1445446258) + appDirectory);
			}

			// preset
			if (csp.GetValue(StringLookup.Get(-1445446164)) != null)
			{
				handled = true;
				// A preset requires the source switch too. Without it the process exits with code
				// 1 before any preset path is built.
				if (csp.GetValue(StringLookup.Get(-1445246196)) == null)
				{
					MessageBox.Show(StringLookup.Get(-1445446191));
					Environment.Exit(1);
				}
				string presetPath = csp.GetValue(StringLookup.Get(-1445446164));
				// A path containing the first placeholder has three placeholder tokens replaced
				// with presetDirectory. A bare name with no directory separator is placed inside
				// presetDirectory, and any other path is used as given.
				if (presetPath.IndexOf(StringLookup.Get(-1445447152), ignoreCaseComparison) > -1)
					presetPath = presetPath.Replace(StringLookup.Get(-1445447152), presetDirectory).Replace(StringLookup.Get(-1445447168), presetDirectory).Replace(StringLookup.Get(-1445447056), presetDirectory);
				else if (presetPath.IndexOf(Path.DirectorySeparatorChar) == -1)
					presetPath = presetDirectory + Path.DirectorySeparatorChar + presetPath;
				// The preset extension is appended when missing. For example, "mine" becomes
				// presetDirectory + separator + "mine" + extension.
				if (!presetPath.EndsWith(StringLookup.Get(-1445447072), ignoreCaseComparison))
					presetPath += StringLookup.Get(-1445447072);
				if (File.Exists(presetPath))
				{
					// The preset is loaded first. Events are then suppressed and the page host
					// jumps to page 12.
					LoadPreset(presetPath, 0, true);
					suppressEvents = true;
					pageHost.GoToPage(12);
				}
				else
				{
					// A missing preset file is fatal: the message shows the resolved path and the
					// process exits with code 1.
					MessageBox.Show(StringLookup.Get(-1445447061) + presetPath + StringLookup.Get(-1445447089));
					Environment.Exit(1);
				}
			}
			// Reached only when arguments were given, none of them matched, and no early return
			// happened.
			if (!handled)
			{
				MessageBox.Show(Owner, StringLookup.Get(-1445447012), StringLookup.Get(-1445447599), MessageBoxButtons.OK, MessageBoxIcon.Information);
				Environment.Exit(0);
			}
		}
	}
	
	/// <summary>
	/// Sends activationMessage to targetWindowHandle with both message parameters set to zero.
	/// Because it is static, it can be called without a MainForm instance.
	/// </summary>
	public static void ActivateWindow()
	{
		SendWindowMessage(targetWindowHandle, activationMessage, IntPtr.Zero, IntPtr.Zero);
	}

	#endregion
  
}

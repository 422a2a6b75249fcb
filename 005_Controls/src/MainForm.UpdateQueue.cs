/*
 * Applies a queue of update entries held in afk to an install source at sourcePath, staging
 * results under workingFolder. Each afk entry is split at '|' into a display name (index 0) and a
 * file path (index 1). ProcessUpdateQueue walks the queue in several passes and selects entries by
 * file description, name prefix or file ending. It hands them to ApplyUpdatePackage,
 * RunInstallerProcess, InstallPackage or a started process, and reports each one through
 * AddListEntry and the avo counter. ApplyUpdatePackage unpacks one package into a scratch folder,
 * sorts its contents into workingFolder and refreshes the list file through WriteUpdateManifest.
 * State is shared between these steps through fields such as ait, aif, agi and agj.
 */
using System;
using System.IO;
using System.Collections.Specialized;
using System.Text;
using System.Windows.Forms;
using System.Diagnostics;

public sealed partial class MainForm : Form
{
	#region Text parser

	/// <summary>
	/// Any failure returns -1, including non-numeric text, an empty string, overflow past Int32 and
	/// a null argument, whose Trim throws inside the try. A real "-1" in the text gives the same
	/// result. For example, " 42 " gives 42 and "4x" gives -1.
	/// </summary>
	private int ParseIntOrMinusOne(string val)
	{
		try
		{
			return Convert.ToInt32(val.Trim());
		}
		catch
		{
			return -1;
		}
	}
	#endregion

	private void RunInstallerProcess(string lineCopy)
	{
		DialogResult res = DialogResult.Retry;
		bool ins = false;

		// The assignment inside the condition keeps the last bwn result in ins. The check below
		// can then tell success apart from a Cancel. If bwn succeeds on the first call, no dialog
		// is shown.
		while ((ins = bwn()) == false && res == DialogResult.Retry)
			res = MessageBox.Show(Owner, StringLookup.btg(-1445403348) + aop + StringLookup.btg(-1445403328), StringLookup.btg(-1445403319), MessageBoxButtons.RetryCancel, MessageBoxIcon.Question);
		if (!ins)
		{
			MessageBox.Show(StringLookup.btg(-1445403231));
		}
		else
		{
			SetStatusText(StringLookup.btg(-1445403259));
			avo.Invoke(new SetTextDelegate(biz), avo, StringLookup.btg(-1445403164));

			// bja is called for each of these two table entries only when HasComponent reports it.
			// Both are passed by ref, so the table slots themselves can change.
			if (HasComponent(ref textTable[319]))
				this.bja(ref textTable[319]);
			if (HasComponent(ref textTable[321]))
				this.bja(ref textTable[321]);

			// The same two names and lists go through SaveList before the tool starts and through
			// ProcessList after it exits. Keep them on both sides of the process.
			SaveList(StringLookup.btg(-1445417543), ref aif);
			SaveList(StringLookup.btg(-1445417570), ref aie);

			// WaitForExit blocks the calling thread until the tool ends. The lists are therefore
			// read back only after it has finished writing them.
			helperProcess.StartInfo.WorkingDirectory = sourcePath;
			helperProcess.StartInfo.UseShellExecute = false;
			helperProcess.StartInfo.CreateNoWindow = true;
			helperProcess.StartInfo.FileName = aop + StringLookup.btg(-1445425954);
			helperProcess.StartInfo.Arguments = StringLookup.btg(-1445403174) + lineCopy + StringLookup.btg(-1445404107) + sourcePath + StringLookup.btg(-1445404126);
			helperProcess.Start();
			helperProcess.WaitForExit();
			helperProcess.Close();

			ProcessList(StringLookup.btg(-1445417543), ref aif);
			ProcessList(StringLookup.btg(-1445417570), ref aie);
		}
		// Reached on both the cancel and the success path, so the status line is always cleared.
		SetStatusText(String.Empty);
	}

	/// <summary>
	/// The target keeps the source file's name. An existing target is deleted first and the copy
	/// still overwrites. Attributes are then reset to Normal, so a read-only source does not leave
	/// a read-only copy that later deletes or moves would fail on. Errors are shown but not
	/// rethrown, so the caller carries on without knowing the copy failed.
	/// </summary>
	private void CopyFileToFolder(FileInfo fileInfo, string dir)
	{
		string dfn = Path.Combine(dir, fileInfo.Name);
		try
		{
			DeleteFileIfExists(dfn);
			fileInfo.CopyTo(dfn, true);
			File.SetAttributes(dfn, FileAttributes.Normal);
		}
		catch (Exception ex)
		{
			MessageBox.Show(Owner, ex.Message);
		}
	}

	/// <summary>
	/// Returns false if the whole update run should stop.
	/// </summary>
	private bool ApplyUpdatePackage(string adir, string dest)
	{
		// rv only becomes false in the unrecognised-type branch or when one of the biz or
		// CopyTreeFiltered copies fails. A false result stops ProcessUpdateQueue.
		bool rv = true;
		// The scratch folder is wiped and recreated so that leftovers from an earlier package
		// cannot mix into this one. It is removed again at the end.
		string dir = sourcePath + StringLookup.btg(-1445404033);
		DeleteDirectoryForce(dir);
		Directory.CreateDirectory(dir);
		DialogResult res;

		// For a patch-named file, the question is asked only when ahd is set. Yes copies just that
		// file. No copies the whole folder that holds it. Without ahd, the single file is taken.
		if (IsPatchFileName(dest))
		{
			res = DialogResult.Yes;
			if (ahd)
				res = MessageBox.Show(Owner, StringLookup.btg(-1445404051) + dest + StringLookup.btg(-1445404070), StringLookup.btg(-1445403843), MessageBoxButtons.YesNo, MessageBoxIcon.Question);
			if (res == DialogResult.Yes)
				this.CopyFileToFolder(new FileInfo(dest), dir);
			else
				this.CopyFolder(Path.GetDirectoryName(dest), dir, true);
		}
		else if (HasInstallerExtension(dest))
		{
			SetStatusText(textTable[867]);
			// The package and the scratch folder are passed to RunTool. The status text is shown
			// only while it runs.
			RunTool(dest, dir);
			SetStatusText(String.Empty);
		}
		else
		{
			// Any other file type is reported and ends the whole run.
			MessageBox.Show(StringLookup.btg(-1445403864));
			rv = false;
		}

		if (rv)
		{
			// s is used three times later: as the list for the secondary-folder copy, as the
			// source of the section scanned for agi, and in the final biz call.
			StringCollection s = this.biz(dir, false);

			// If any one of four marker files is present, two other files are removed from the
			// scratch folder.
			if (File.Exists(dir + StringLookup.btg(-1445403784)) || File.Exists(dir + StringLookup.btg(-1445403820)) || File.Exists(dir + StringLookup.btg(-1445403840)) || File.Exists(dir + StringLookup.btg(-1445403740)))
			{
				DeleteFileIfExists(dir + StringLookup.btg(-1445403760));
				DeleteFileIfExists(dir + StringLookup.btg(-1445446253));
			}
			// If any one of three marker files is present, up to four table entries go through
			// bja, each only when HasComponent finds it.
			if (File.Exists(dir + StringLookup.btg(-1445403773)) || File.Exists(dir + StringLookup.btg(-1445403652)) || File.Exists(dir + StringLookup.btg(-1445403665)))
			{
				if (HasComponent(ref textTable[319]))
					this.bja(ref textTable[319]);
				if (HasComponent(ref textTable[321]))
					this.bja(ref textTable[321]);
				if (HasComponent(ref textTable[949]))
					this.bja(ref textTable[949]);
				if (HasComponent(ref textTable[185]))
					this.bja(ref textTable[185]);
			}

			// The manifest is written before staging, and StageFileForUpdate writes it again after
			// each file. Files matching the pattern are staged and then deleted. The second loop
			// therefore moves only the remaining files into the workingFolder subpath, replacing
			// same-named files there.
			if (Directory.Exists(dir + StringLookup.btg(-1445403688)))
			{
				WriteUpdateManifest();
				foreach (string file in Directory.GetFiles(dir + StringLookup.btg(-1445403688), StringLookup.btg(-1445403697)))
				{
					StageFileForUpdate(file);
					DeleteFileIfExists(file);
				}
				DirectoryInfo di = new DirectoryInfo(dir + StringLookup.btg(-1445403688));
				foreach (FileInfo fi in di.GetFiles())
				{
					DeleteFileIfExists(workingFolder + StringLookup.btg(-1445413847) + fi.Name);
					File.Move(fi.FullName, workingFolder + StringLookup.btg(-1445413847) + fi.Name);
				}
				DeleteDirectoryForce(dir + StringLookup.btg(-1445403688));
			}

			if (File.Exists(dir + StringLookup.btg(-1445404621)))
			{
				StringCollection lines = new StringCollection();
				// bja produces a file under sourcePath, which is read into lines and then deleted.
				// section is taken from lines as they stand before ProcessList is called with
				// them.
				bja(dir + StringLookup.btg(-1445404621), sourcePath);
				bja(sourcePath + StringLookup.btg(-1445404626), ref lines, false, true);
				DeleteFileIfExists(sourcePath + StringLookup.btg(-1445404626));
				string[] section = GetFilteredSectionLines(ref lines, StringLookup.btg(-1445404647), String.Empty);
				ProcessList(StringLookup.btg(-1445416212), ref lines);
				for (int q = 0; q < lines.Count; q++)
				{
					if (lines[q].StartsWith(StringLookup.btg(-1445413873), ignoreCase))
					{
						// Inserting from last to first at q + 1 keeps the section's original
						// order. For section {a, b}, b goes in first and then a, giving header, a,
						// b. If no line starts with the marker, nothing is inserted, but the list
						// is still saved.
						for (int w = section.Length; w > 0; w--)
							lines.Insert(q + 1, section[w - 1]);
						break;
					}
				}
				SaveList(StringLookup.btg(-1445416212), ref lines);
				DeleteFileIfExists(dir + StringLookup.btg(-1445404621));
			}

			DeleteDirectoryForce(dir + StringLookup.btg(-1445404558));

			// This folder and the next one are chosen by aho. When aho is set, this folder's files
			// move up into the scratch root. When it is clear, the next folder's files do. Both
			// folders, and one file each, are deleted either way.
			if (Directory.Exists(dir + StringLookup.btg(-1445404576)))
			{
				DeleteFileIfExists(dir + StringLookup.btg(-1445404588));
				if (aho)
				{
					DirectoryInfo di = new DirectoryInfo(dir + StringLookup.btg(-1445404576));
					foreach (FileInfo fi in di.GetFiles())
					{
						string target = dir + Path.DirectorySeparatorChar + fi.Name;
						DeleteFileIfExists(target);
						fi.MoveTo(target);
					}
				}
				DeleteDirectoryForce(dir + StringLookup.btg(-1445404576));
			}

			if (Directory.Exists(dir + StringLookup.btg(-1445404606)))
			{
				DeleteFileIfExists(dir + StringLookup.btg(-1445404491));
				if (!aho)
				{
					DirectoryInfo di = new DirectoryInfo(dir + StringLookup.btg(-1445404606));
					foreach (FileInfo fi in di.GetFiles())
					{
						string target = dir + Path.DirectorySeparatorChar + fi.Name;
						DeleteFileIfExists(target);
						fi.MoveTo(target);
					}
				}
				DeleteDirectoryForce(dir + StringLookup.btg(-1445404606));
			}

			// Copied only when includeSecondaryFolders is set. agj is cleared before the copy. The
			// folder is deleted only if the copy succeeded.
			if (Directory.Exists(dir + StringLookup.btg(-1445404510)) && includeSecondaryFolders)
			{
				agj = false;
				rv = this.biz(adir, dir + StringLookup.btg(-1445404510), sourcePath + StringLookup.btg(-1445455724), ref s);
				if (rv)
					DeleteDirectoryForce(dir + StringLookup.btg(-1445404510));
			}

			if (rv)
			{
				foreach (string subDir in Directory.GetDirectories(dir))
				{
					// agj is cleared again before each subfolder copy.
					agj = false;
					// The target is workingFolder joined to the last path segment of subDir with no
					// separator added, so workingFolder has to end with one. For a subDir ending in "\x" the
					// target is workingFolder + "x". The first failure stops the loop and leaves the
					// remaining subfolders in place.
					rv = CopyTreeFiltered(adir, subDir, workingFolder + subDir.Substring(subDir.LastIndexOf(Path.DirectorySeparatorChar) + 1));
					if (!rv)
						break;
					DeleteDirectoryForce(subDir);
				}
			}

			if (rv)
			{
				DeleteFileIfExists(dir + StringLookup.btg(-1445404526));
				DeleteFileIfExists(dir + StringLookup.btg(-1445404541));
				DeleteFileIfExists(dir + StringLookup.btg(-1445404423));
				DeleteFileIfExists(dir + StringLookup.btg(-1445404463));
				// agi becomes true only if the first line in the section of s that starts with the
				// prefix also contains the second string. The scan stops at that first prefixed
				// line. agi is reset at the end, so it holds only during this package's file loop.
				agi = false;
				foreach (string strCmd in GetFilteredSectionLines(ref s, StringLookup.btg(-1445404472), String.Empty))
				{
					if (strCmd.StartsWith(StringLookup.btg(-1445404354)))
					{
						if (strCmd.IndexOf(StringLookup.btg(-1445404382), ignoreCase) > -1)
							agi = true;
						break;
					}
				}

				DirectoryInfo dirInfo = new DirectoryInfo(dir);
				// Each top-level file left in the scratch folder goes through biz, and the first
				// failure stops the loop. Files whose names are in ait are also copied into the
				// temp folder, with ExtractToTempFolder run before each such copy.
				foreach (FileInfo fi in dirInfo.GetFiles())
				{
					rv = this.biz(adir, fi);
					if (!rv)
						break;
					if (ait.Contains(fi.Name))
					{
						ExtractToTempFolder(StringLookup.btg(-1445415535));
						this.CopyFileToTempFolder(adir, StringLookup.btg(-1445415535), fi);
					}
				}

				if (rv)
				{
					// The temp folder is recompressed only when every file succeeded.
					RecompressTempFolder(StringLookup.btg(-1445415535));
					this.biz(dir, false, false, ref s);
				}
			}
		}

		// This runs after a failure as well as a success, so no normal return leaves the scratch
		// folder or agi behind. An exception thrown earlier skips it.
		DeleteDirectoryForce(dir);
		agi = false;
		return rv;
	}

	/// <summary>
	/// True when either test matches. Only the file's name or ending is tested; its contents are
	/// not.
	/// </summary>
	public bool IsUpdatePayload(string ufile)
	{
		return (HasInstallerExtension(ufile) || IsPatchFileName(ufile));
	}

	private bool IsPatchFileName(string ufile)
	{
		string tmp = Path.GetFileName(ufile);
		// Only the file-name part is tested, so folder names in the path cannot make a match. The
		// marker may appear anywhere in the name, but the suffix must end it.
		return tmp.IndexOf(StringLookup.btg(-1445404389), ignoreCase) > -1 && tmp.EndsWith(StringLookup.btg(-1445447072), ignoreCase);
	}

	private bool HasInstallerExtension(string ufile)
	{
		// The full string's ending is compared against four suffixes, with case handling taken
		// from ignoreCase.
		return ufile.EndsWith(StringLookup.btg(-1445404407), ignoreCase) || ufile.EndsWith(StringLookup.btg(-1445404292), ignoreCase) || ufile.EndsWith(StringLookup.btg(-1445404314), ignoreCase) || ufile.EndsWith(StringLookup.btg(-1445404311), ignoreCase);
	}

	/// <summary>
	/// Empty text is ignored. When called from a thread other than the one that owns aun, the call
	/// is marshalled through Invoke, which waits until the list update has run.
	/// </summary>
	private void AddListEntry(string text, int index)
	{
		if (text.Length > 0)
		{
			if (aun.InvokeRequired)
			{
				aun.Invoke(new ListItemHandler(this.biz), text, index);
				return;
			}
			this.biz(text, index);
		}
	}

	private void ProcessUpdateQueue()
	{
		// The whole queue runs inside this try. Any exception, including one from an entry without
		// a '|' or with a missing file, ends all remaining passes.
		try
		{
			if (!Directory.Exists(workingFolder + StringLookup.btg(-1445416396)))
				Directory.CreateDirectory(workingFolder + StringLookup.btg(-1445404324));

			TextWriter tw;
			// If both files exist, the first name's list is compressed and the second file is
			// deleted. If neither exists, a fresh list is written and applied. If exactly one
			// exists, neither branch runs.
			if (File.Exists(workingFolder + StringLookup.btg(-1445412874)) && File.Exists(workingFolder + StringLookup.btg(-1445443500)))
			{
				CompressToCabinet(workingFolder + StringLookup.btg(-1445416212), workingFolder);
				DeleteFileIfExists(workingFolder + StringLookup.btg(-1445443500));
			}
			else if (!File.Exists(workingFolder + StringLookup.btg(-1445412874)) && !File.Exists(workingFolder + StringLookup.btg(-1445443500)))
			{
				// The writer is disposed in finally, so the file is closed before ApplyPendingFile
				// reads it.
				tw = new StreamWriter(new FileStream(sourcePath + StringLookup.btg(-1445416401), FileMode.Create), Encoding.Default);
				try
				{
					tw.WriteLine(StringLookup.btg(-1445416422));
					tw.WriteLine(StringLookup.btg(-1445277592));
					tw.WriteLine(StringLookup.btg(-1445416336));
					tw.WriteLine(StringLookup.btg(-1445416361));
					tw.WriteLine(StringLookup.btg(-1445416383) + windowsDirectory + StringLookup.btg(-1445404350));
					tw.WriteLine(StringLookup.btg(-1445416280));
					tw.WriteLine(StringLookup.btg(-1445416317));
					tw.WriteLine(String.Empty);
				}
				finally
				{ ((IDisposable)tw).Dispose(); }
				ApplyPendingFile(StringLookup.btg(-1445443500));
			}

			// ait is read here and later consulted by ApplyUpdatePackage to choose which files
			// also go into the temp folder.
			ait = bwh(workingFolder + StringLookup.btg(-1445415535));

			// One Process object is reused by several passes, and its StartInfo settings carry
			// over between starts. That is why the working directory is set back to sourcePath
			// after the extracted tool runs.
			Process proc = new Process();
			proc.StartInfo.WorkingDirectory = sourcePath;
			proc.StartInfo.UseShellExecute = false;
			proc.StartInfo.CreateNoWindow = true;

			string[] dq;

			// Service pack
			for (int j = 0; j < afk.Length; j++)
			{
				// This pass handles at most one entry, because of the break after the first match.
				// dq[1] throws when the entry has no '|'.
				dq = afk[j].Split('|');
				if (dq[1].Length == 0)
					continue;
				FileVersionInfo kml = FileVersionInfo.GetVersionInfo(dq[1]);
				// An entry matches when its file description starts with productDescription,
				// compared case-sensitively, or when its path ends with the suffix.
				if ((kml.FileDescription != null && kml.FileDescription.Trim().StartsWith(productDescription)) || dq[1].EndsWith(StringLookup.btg(-1445430290)))
				{
					avo.Invoke(new SetTextDelegate(biz), avo, dq[0]);
					// If the path does not end with the suffix, the file is first run with fixed
					// arguments and kj keeps its default. Otherwise kj is the entry's own folder.
					// Either way, kj plus the suffix is then run with sourcePath as its argument.
					string kj = StringLookup.btg(-1445404238);
					if (!dq[1].EndsWith(StringLookup.btg(-1445430290)))
					{
						proc.StartInfo.Arguments = StringLookup.btg(-1445404268);
						proc.StartInfo.FileName = dq[1];
						proc.Start();
						proc.WaitForExit();
						proc.Close();
					}
					else
					{
						kj = Path.GetDirectoryName(dq[1]);
					}
					if (Directory.Exists(kj))
					{
						bzd(String.Empty, true);
						proc.StartInfo.WorkingDirectory = kj;
						proc.StartInfo.Arguments = sourcePath;
						proc.StartInfo.FileName = kj + StringLookup.btg(-1445430290);
						proc.Start();
						proc.WaitForExit();
						proc.Close();
						StringCollection files = null;
						this.biz(kj, true, false, ref files);
						// kj is deleted only when it is not the entry's own folder.
						if (!dq[1].EndsWith(StringLookup.btg(-1445430290)))
							DeleteDirectoryForce(kj);

						WriteUpdateManifest();
						proc.StartInfo.WorkingDirectory = sourcePath;
					}
					else
					{
						MessageBox.Show(Owner, StringLookup.btg(-1445404282) + kj + StringLookup.btg(-1445404164));
					}
					// The entry is reported even when kj was missing and only the message was
					// shown.
					this.AddListEntry(dq[0], j);
					avo.aei(avo.bvm() + 1);
					break;
				}
			}

			for (int k = 0; k < afk.Length; k++)
			{
				dq = afk[k].Split('|');
				// Payload entries whose names start with the prefix are handled here, and the next
				// pass takes the rest. Each payload entry is therefore applied once, prefixed ones
				// first. A failed package returns at once and skips every later step.
				if (dq[1].Length == 0 || !IsUpdatePayload(dq[1]) || !dq[0].StartsWith(StringLookup.btg(-1445404207), ignoreCase))
					continue;
				avo.Invoke(new SetTextDelegate(biz), avo, dq[0]);
				if (!ApplyUpdatePackage(dq[0], dq[1]))
					return;
				this.AddListEntry(dq[0], k);
				avo.aei(avo.bvm() + 1);
			}

			// Packages
			for (int i1 = 0; i1 < afk.Length; i1++)
			{
				dq = afk[i1].Split('|');
				if (dq[1].Length == 0)
					continue;
				if (!IsUpdatePayload(dq[1]) || dq[0].StartsWith(StringLookup.btg(-1445404207), ignoreCase))
					continue;
				avo.Invoke(new SetTextDelegate(biz), avo, dq[0]);
				if (!this.ApplyUpdatePackage(dq[0], dq[1]))
					return;
				this.AddListEntry(dq[0], i1);
				avo.aei(avo.bvm() + 1);
			}

			// Installers
			for (int i2 = 0; i2 < afk.Length; i2++)
			{
				dq = afk[i2].Split('|');
				if (dq[1].Length == 0)
					continue;
				FileVersionInfo kml = FileVersionInfo.GetVersionInfo(dq[1]);
				// Unlike the first pass, this pass runs every entry whose description starts with
				// the string, not just the first.
				if (kml.FileDescription != null && kml.FileDescription.Trim().StartsWith(StringLookup.btg(-1445404214), ignoreCase))
				{
					avo.Invoke(new SetTextDelegate(biz), avo, StringLookup.btg(-1445401062));
					this.RunInstallerProcess(dq[1]);
					this.AddListEntry(dq[0], i2);
					avo.aei(avo.bvm() + 1);
				}
			}

			for (int i3 = 0; i3 < afk.Length; i3++)
			{
				dq = afk[i3].Split('|');
				// Entries with this ending are handled here unless their names start with one of
				// three prefixes. One of those prefixes is picked up by the later pass instead.
				if (dq[1].EndsWith(StringLookup.btg(-1445234777), ignoreCase) && !dq[0].StartsWith(StringLookup.btg(-1445400963), ignoreCase) && !dq[0].StartsWith(StringLookup.btg(-1445400991), ignoreCase) && !dq[0].StartsWith(StringLookup.btg(-1445401006), ignoreCase))
				{
					// Arguments are set before the ahc branch but only used in the else branch.
					proc.StartInfo.Arguments = StringLookup.btg(-1445425750) + sourcePath + StringLookup.btg(-1445401021);
					if (ahc)
					{
						this.InstallPackage(dq, i3, sourcePath + StringLookup.btg(-1445413864), true);
					}
					else
					{
						avo.Invoke(new SetTextDelegate(biz), avo, dq[0]);
						string targetDirName = sourcePath + StringLookup.btg(-1445413864);
						string szCatNa = anq;
						DeleteDirectoryForce(targetDirName);
						proc.StartInfo.FileName = dq[1];
						proc.Start();
						proc.WaitForExit();
						proc.Close();
						// Only the first pair that matches both an existing subfolder and the
						// current anq changes szCatNa. Otherwise it keeps anq's value.
						if (Directory.Exists(targetDirName + StringLookup.btg(-1445400909)) && anq.Equals(StringLookup.btg(-1445413657), ignoreCase))
							szCatNa = StringLookup.btg(-1445413655);
						else if (Directory.Exists(targetDirName + StringLookup.btg(-1445400922)) && anq.Equals(StringLookup.btg(-1445413635), ignoreCase))
							szCatNa = StringLookup.btg(-1445413657);
						else if (Directory.Exists(targetDirName + StringLookup.btg(-1445400919)) && anq.Equals(StringLookup.btg(-1445413749), ignoreCase))
							szCatNa = StringLookup.btg(-1445413635);
						else if (Directory.Exists(targetDirName + StringLookup.btg(-1445400932)) && anq.Equals(StringLookup.btg(-1445413759), ignoreCase))
							szCatNa = StringLookup.btg(-1445413749);
						// The target moves down into the szCatNa subfolder only when the named
						// folder is missing at the top level and that subfolder exists.
						if (!Directory.Exists(targetDirName + StringLookup.btg(-1445413829)) && Directory.Exists(targetDirName + Path.DirectorySeparatorChar + szCatNa))
						{
							targetDirName = targetDirName + Path.DirectorySeparatorChar + szCatNa;
						}

						this.bja(dq[1], dq[0], targetDirName);
						this.AddListEntry(dq[0], i3);
						avo.aei(avo.bvm() + 1);
					}
				}
			}

			if (File.Exists(workingFolder + StringLookup.btg(-1445444023)))
			{
				CompressToCabinet(workingFolder + StringLookup.btg(-1445400953), workingFolder);
				DeleteFileIfExists(workingFolder + StringLookup.btg(-1445444023));
			}

			string listFile = workingFolder + StringLookup.btg(-1445443500);
			if (File.Exists(listFile))
			{
				// listFile is moved aside, read back and rewritten under its own name with the
				// encoding from DetectEncoding, then moved to sourcePath for ApplyPendingFile. Each line is trimmed.
				// A line holding the first string but not the second is lowercased in full before
				// the replace.
				DeleteFileIfExists(sourcePath + StringLookup.btg(-1445404626));
				// The encoding is detected before the move, while the file is still at listFile.
				Encoding vfdv = DetectEncoding(listFile);
				File.Move(listFile, sourcePath + StringLookup.btg(-1445404626));
				using (TextReader sld = new StreamReader(new FileStream(sourcePath + StringLookup.btg(-1445404626), FileMode.Open, FileAccess.Read), vfdv))
				{
					using (TextWriter wd = new StreamWriter(new FileStream(listFile, FileMode.Create), vfdv))
					{
						string je;
						while ((je = sld.ReadLine()) != null)
						{
							je = je.Trim();
							if (je.IndexOf(StringLookup.btg(-1445400841), ignoreCase) > -1 && je.IndexOf(StringLookup.btg(-1445400858), ignoreCase) == -1)
								wd.WriteLine(je.ToLowerInvariant().Replace(StringLookup.btg(-1445400841), StringLookup.btg(-1445426225)));
							else
								wd.WriteLine(je);
						}
					}
				}
				DeleteFileIfExists(sourcePath + StringLookup.btg(-1445404626));
				File.Move(listFile, sourcePath + StringLookup.btg(-1445416401));
				ApplyPendingFile(StringLookup.btg(-1445416212));
			}

			if (Directory.Exists(workingFolder + StringLookup.btg(-1445416396)))
			{
				// If aif has no entry for this folder, one is inserted just after the first line
				// starting with the first string. If there is no such line, the folder is inserted
				// after a header line placed before the first line starting with the second
				// string. If neither is found, aif is left unchanged.
				bool hasEntry = false;
				for (int cj = 0; cj < aif.Count; cj++)
				{
					if (aif[cj].StartsWith(StringLookup.btg(-1445416396), ignoreCase))
					{
						hasEntry = true;
						break;
					}
				}
				if (!hasEntry)
				{
					for (int dg = 0; dg < aif.Count; dg++)
					{
						if (aif[dg].StartsWith(StringLookup.btg(-1445400849), ignoreCase))
						{
							aif.Insert(dg + 1, StringLookup.btg(-1445416396));
							hasEntry = true;
							break;
						}
					}
				}
				if (!hasEntry)
				{
					for (int pos = 0; pos < aif.Count; pos++)
					{
						if (aif[pos].StartsWith(StringLookup.btg(-1445400889), ignoreCase))
						{
							aif.Insert(pos, StringLookup.btg(-1445400779));
							aif.Insert(pos + 1, StringLookup.btg(-1445416396));
							break;
						}
					}
				}
			}

			for (int i4 = 0; i4 < afk.Length; i4++)
			{
				// At most one entry is run here. The process is new and hidden, so the reused
				// proc's settings do not apply.
				dq = afk[i4].Split('|');
				if (dq[0].StartsWith(StringLookup.btg(-1445400963), ignoreCase) || dq[0].StartsWith(StringLookup.btg(-1445400787), ignoreCase))
				{
					if (dq[1].EndsWith(StringLookup.btg(-1445234777), ignoreCase))
					{
						avo.Invoke(new SetTextDelegate(biz), avo, dq[0]);
						Process installer = new Process();
						installer.StartInfo.FileName = dq[1];
						installer.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;
						installer.StartInfo.CreateNoWindow = true;
						installer.StartInfo.UseShellExecute = false;
						installer.StartInfo.WorkingDirectory = sourcePath;
						installer.StartInfo.Arguments = StringLookup.btg(-1445400802) + sourcePath + StringLookup.btg(-1445330342);
						installer.Start();
						installer.WaitForExit();
						installer.Close();
						this.AddListEntry(dq[0], i4);
						avo.aei(avo.bvm() + 1);
						break;
					}
				}
			}

			for (int i5 = 0; i5 < afk.Length; i5++)
			{
				// As above, only the first entry with both the prefix and the ending is run.
				dq = afk[i5].Split('|');
				if (dq[0].StartsWith(StringLookup.btg(-1445400708), ignoreCase) && dq[1].EndsWith(StringLookup.btg(-1445234777), ignoreCase))
				{
					avo.Invoke(new SetTextDelegate(biz), avo, dq[0]);
					Process installer = new Process();
					installer.StartInfo.FileName = dq[1];
					installer.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;
					installer.StartInfo.CreateNoWindow = true;
					installer.StartInfo.UseShellExecute = false;
					installer.StartInfo.WorkingDirectory = sourcePath;
					installer.StartInfo.Arguments = StringLookup.btg(-1445400723) + sourcePath + StringLookup.btg(-1445330342);
					installer.Start();
					installer.WaitForExit();
					installer.Close();
					this.AddListEntry(dq[0], i5);
					avo.aei(avo.bvm() + 1);
					break;
				}
			}
		}
		catch (Exception ex)
		{
			// The innermost exception's type name is compared. A match is dropped silently;
			// anything else is shown with the extra text from textTable.
			if (!ex.GetBaseException().GetType().Name.Equals(StringLookup.btg(-1445434156)))
				MessageBox.Show(Owner, StringLookup.btg(-1445400752) + ex.Message + StringLookup.btg(-1445233652) + textTable[406], textTable[624], MessageBoxButtons.OK, MessageBoxIcon.Error);
		}
	}

	private void StageFileForUpdate(string p)
	{
		if (targetBuild < apc && p.IndexOf(StringLookup.btg(-1445400743)) > -1)
			return;
		// Together with the next check, every targetBuild at or above apc skips paths holding the second
		// marker. Below apc only the first marker is skipped.
		if (targetBuild >= apc && targetBuild < api && p.IndexOf(StringLookup.btg(-1445400756)) > -1)
			return;
		if (targetBuild >= api && p.IndexOf(StringLookup.btg(-1445400756)) > -1)
			return;
		// Any staged copy of the same name is removed first. Files without the suffix are
		// compressed into the staging folder, while those with it are copied there unchanged. The
		// manifest is then rewritten once per file.
		FileInfo fi = new FileInfo(p);
		DeleteFileIfExists(workingFolder + StringLookup.btg(-1445413847) + fi.Name);
		if (!p.EndsWith(StringLookup.btg(-1445446493)))
			CompressToCabinet(p, workingFolder + StringLookup.btg(-1445416396));
		else
			File.Copy(p, workingFolder + StringLookup.btg(-1445413847) + fi.Name);
		WriteUpdateManifest();
	}

	private static void WriteUpdateManifest()
	{
		// Because this method is static, targetBuild, workingFolder and windowsDirectory must be
		// static fields, shared across instances.
		bool hasFirstSection = false;
		bool hasSecondSection = false;
		bool hasThirdSection = false;
		StringCollection lines = new StringCollection();
		string fileName = StringLookup.btg(-1445416212);

		// If the list file is missing, lines starts empty and the method builds a new list from
		// the header lines alone.
		if (HasMatchingFile(fileName))
		{
			ProcessList(fileName, ref lines);
			for (int j = 0; j < lines.Count; j++)
			{
				if (lines[j].StartsWith(StringLookup.btg(-1445425180), ignoreCase))
					hasFirstSection = true;
				else if (lines[j].StartsWith(StringLookup.btg(-1445413873), ignoreCase))
					hasSecondSection = true;
				else if (lines[j].StartsWith(StringLookup.btg(-1445425211), ignoreCase))
					hasThirdSection = true;
			}
		}

		ConfigUtil.hq(ref lines, StringLookup.btg(-1445426125));
		ConfigUtil.hq(ref lines, StringLookup.btg(-1445426143));
		// Fixed header lines go in at indexes 0 to 6 in this order, above everything loaded. An
		// targetBuild of 1.2.3 gives Major 1, Minor 2 and Build 3 at indexes 2, 3 and 4.
		lines.Insert(0, StringLookup.btg(-1445277592));
		lines.Insert(1, StringLookup.btg(-1445426159));
		lines.Insert(2, StringLookup.btg(-1445426064) + targetBuild.Major.ToString());
		lines.Insert(3, StringLookup.btg(-1445426068) + targetBuild.Minor.ToString());
		lines.Insert(4, StringLookup.btg(-1445426088) + targetBuild.Build.ToString());
		lines.Insert(5, StringLookup.btg(-1445416361));
		lines.Insert(6, StringLookup.btg(-1445416383) + windowsDirectory + StringLookup.btg(-1445416264));
		// A header is appended at the end for each of the three that was not found. Missing
		// sections therefore land after all loaded lines, in this fixed order.
		if (!hasFirstSection)
			lines.Add(StringLookup.btg(-1445416317));
		if (!hasSecondSection)
			lines.Add(StringLookup.btg(-1445416280));
		if (!hasThirdSection)
			lines.Add(StringLookup.btg(-1445416422));

		DirectoryInfo di = new DirectoryInfo(workingFolder + StringLookup.btg(-1445404324));
		FileInfo[] files = di.GetFiles(StringLookup.btg(-1445403697));
		ConfigUtil.hp(ref lines, StringLookup.btg(-1445400649));
		// The i++ after a header moves the insert point just below it. Each new entry is inserted
		// there and i advances again, so files keep their directory order and the scan resumes
		// past them. If the header is the last line, Insert at Count appends. Contains keeps
		// repeated headers from getting duplicates.
		for (int i = 0; i < lines.Count; i++)
		{
			if (lines[i].StartsWith(StringLookup.btg(-1445425180), ignoreCase))
			{
				i++;
				foreach (FileInfo fi in files)
				{
					string entry = fi.Name.ToUpperInvariant().Replace(StringLookup.btg(-1445400682), StringLookup.btg(-1445400679));
					if (!lines.Contains(entry))
					{
						lines.Insert(i, entry);
						i++;
					}
				}
			}
		}
		biz(ref lines, StringLookup.btg(-1445400649), true);
		SaveList(fileName, ref lines);
	}

	public static string[] GetSectionLines(ref StringCollection lines, string section)
	{
		// Same as GetFilteredSectionLines with no filter, so every non-empty line of the section
		// is returned.
		return GetFilteredSectionLines(ref lines, section, String.Empty);
	}

	/// <summary>
	/// Same results as GetFilteredSectionLines but with no filter. Lines under every copy of the
	/// header are merged. For [H, a, "", b, M2, c, H, d], with M2 another header, the result is {a,
	/// b, d}. The header match ignores case per ignoreCase, while the marker test uses the default
	/// comparison.
	/// </summary>
	public static string[] ExtractSectionFromArray(ref string[] lines, string section)
	{
		bool inSection = false;
		StringCollection found = new StringCollection();
		string header = StringLookup.btg(-1445322295) + section + StringLookup.btg(-1445281426);
		for (int i = 0; i < lines.Length; i++)
		{
			if (lines[i].StartsWith(header, ignoreCase))
			{
				inSection = true;
			}
			else if (inSection)
			{
				if (!lines[i].StartsWith(StringLookup.btg(-1445322295)) && lines[i].Length != 0)
					found.Add(lines[i]);
				if (lines[i].StartsWith(StringLookup.btg(-1445322295)))
					inSection = lines[i].StartsWith(header, ignoreCase);
			}
		}
		string[] result = new string[found.Count];
		found.CopyTo(result, 0);
		return result;
	}

	public static string[] GetFilteredSectionLines(ref StringCollection lines, string section, string filter)
	{
		bool inSection = false;
		StringCollection found = new StringCollection();
		string header = StringLookup.btg(-1445322295) + section + StringLookup.btg(-1445281426);
		bool filtered = filter.Length > 0;
		for (int i = 0; i < lines.Count; i++)
		{
			if (!inSection && lines[i].StartsWith(header, ignoreCase))
			{
				inSection = true;
			}
			else if (inSection)
			{
				// A non-empty filter keeps only lines containing it, using the default comparison
				// for IndexOf. Header-marker lines and empty lines are never returned.
				if (!lines[i].StartsWith(StringLookup.btg(-1445322295)) && lines[i].Length != 0 && (!filtered || lines[i].IndexOf(filter) > -1))
					found.Add(lines[i]);
				// A repeated copy of the same header keeps inSection true. Any other header ends
				// the section until the header appears again. No matching header gives an empty
				// array.
				if (lines[i].StartsWith(StringLookup.btg(-1445322295)))
					inSection = lines[i].StartsWith(header, ignoreCase);
			}
		}
		string[] result = new string[found.Count];
		found.CopyTo(result, 0);
		return result;
	}
}

/*
 * Edits, reads and writes line-based settings lists held in StringCollection fields of the form,
 * and finds, copies, counts and deletes files under sourcePath. LoadAllSettings fills many of
 * these list fields through ProcessList and derives values from them with the key lookup helpers.
 * Those helpers return the text after a key's separator, or the key itself when nothing matches.
 * ProcessConfigFiles blanks lines that start with any aiu prefix in several lists, applies fixed
 * rewrites, saves results through SaveList and steps the value on avo between stages.
 * CopyFileWithFallback tries a fixed sequence of folders and name variants until a source exists.
 */
using System;
using System.Collections.Specialized;
using System.IO;
using System.Windows.Forms;
using System.Collections.Generic;
using Microsoft.Win32;
using Gui;

public sealed partial class MainForm : Form
{
	/// <summary>
	/// Runs its stages in a fixed order inside one try block, so an exception ends all later
	/// stages. The exception is then shown in a message box, unless the base exception's type Name
	/// equals a looked-up text; in that case it is dropped without a message. Matching throughout
	/// uses StartsWith with the ignoreCase setting.
	/// </summary>
	private void ProcessConfigFiles()
	{
		try
		{
			// Lines are blanked instead of removed, so indexes stay valid while the loop runs.
			// break stops at the first aiu prefix that matches, since one match is enough to blank
			// the line.
			for (int i = 0; i < aig.Count; i++)
			{
				for (int j = 0; j < aiu.Count; j++)
				{
					if (aig[i].StartsWith(aiu[j], ignoreCase))
					{
						aig[i] = string.Empty;
						break;
					}
				}
			}

			// Drops the blanked lines, plus any line that trims to one looked-up text, before the
			// single-line search below.
			RemoveBlankLines(ref aig);

			// Only the first line with this prefix is blanked; break ends the search, so later
			// lines with the same prefix stay.
			for (int i = 0; i < aig.Count; i++)
			{
				if (aig[i].StartsWith(StringLookup.btg(-1445243613), ignoreCase))
				{
					aig[i] = string.Empty;
					break;
				}
			}

			SaveList(StringLookup.btg(-1445439643), ref aig);

            // Raises the value read through avo.bvm by one; the same step follows each later stage
            // except the last.
            avo.aei(avo.bvm() + 1);
			string listFile = (StringLookup.btg(-1445420038));

            // The file is read and rewritten only when HasMatchingFile finds it. Its lines get the
            // same aiu blanking as aig, but no RemoveBlankLines pass before SaveList.
            if (HasMatchingFile(listFile))
			{
				StringCollection lines = new StringCollection();
				ProcessList(listFile, ref lines);

				for (int j = 0; j < lines.Count; j++)
				{
					for (int k = 0; k < aiu.Count; k++)
					{
						if (lines[j].StartsWith(aiu[k], ignoreCase))
						{
							lines[j] = string.Empty;
							break;
						}
					}
				}

				SaveList(listFile, ref lines);
			}
            avo.aei(avo.bvm() + 1);

			// Three rules apply to each aik line. With ayo checked and a non-null
			// AppResources.vk(textTable[68]), a matching line is replaced by that value between a
			// looked-up text and the quote text. A second prefix gets a new line inserted after
			// it. Otherwise up to two blanking tests and one insert test run. The loop condition
			// rereads aik.Count, so inserted lines lengthen the loop.
			for (int i = 0; i < aik.Count; i++)
			{
				if (aik[i].StartsWith(StringLookup.btg(-1445434077), ignoreCase) && ayo.Checked && AppResources.vk(textTable[68]) != null)
				{
					aik[i] = StringLookup.btg(-1445420055) + AppResources.vk(textTable[68]) + StringLookup.btg(-1445330342);
				}
				else if (aik[i].StartsWith(StringLookup.btg(-1445420082), ignoreCase))
				{
					// The new line goes at i + 1 and i++ steps onto it, so the loop's own
					// increment moves past it and the added text is never tested by these rules.
					aik.Insert(i + 1, StringLookup.btg(-1445421025));
					i++;
				}
				else
				{
					if (aik[i].StartsWith(StringLookup.btg(-1445420988), ignoreCase))
					{
						aik[i] = string.Empty;
					}

					if (aik[i].StartsWith(StringLookup.btg(-1445232891), ignoreCase))
					{
						// i advances whether or not agz adds a line, so when agz is false the
						// existing line after the match is skipped by the loop.
						if (agz) aik.Insert(i + 1, StringLookup.btg(-1445420909));
						i++;
					}
					else if (aik[i].StartsWith(StringLookup.btg(-1445420743), ignoreCase))
					{
						aik[i] = string.Empty;
					}
				}
			}
            avo.aei(avo.bvm() + 1);

			// ain is written back as loaded, without edits in this method.
			SaveList(StringLookup.btg(-1445420696), ref ain);
            avo.aei(avo.bvm() + 1);

			// secondaryEntries gets the same three rules as aik, with its own looked-up prefixes
			// and inserted texts, but only when HasMatchingFile finds the looked-up file name.
			if (HasMatchingFile(StringLookup.btg(-1445420710)))
			{
				for (int i = 0; i < secondaryEntries.Count; i++)
				{
					if (secondaryEntries[i].StartsWith(StringLookup.btg(-1445434077), ignoreCase) && ayo.Checked && AppResources.vk(textTable[68]) != null)
					{
						secondaryEntries[i] = StringLookup.btg(-1445420055) + AppResources.vk(textTable[68]) + StringLookup.btg(-1445330342);
					}
					else if (secondaryEntries[i].StartsWith(StringLookup.btg(-1445420619), ignoreCase))
					{
						secondaryEntries.Insert(i + 1, StringLookup.btg(-1445420662));
						i++;
					}
					else
					{
						if (secondaryEntries[i].StartsWith(StringLookup.btg(-1445417413), ignoreCase))
						{
							secondaryEntries[i] = string.Empty;
						}

						if (secondaryEntries[i].StartsWith(StringLookup.btg(-1445417370), ignoreCase))
						{
							if (agz)
								secondaryEntries.Insert(i + 1, StringLookup.btg(-1445417320));

							i++;
						}
						else if (secondaryEntries[i].StartsWith(StringLookup.btg(-1445417174), ignoreCase))
						{
							secondaryEntries[i] = string.Empty;
						}
					}
				}
			}
            avo.aei(avo.bvm() + 1);

		    // agv is set when any aih line is blanked and is not cleared anywhere in this method,
		    // so a true value already held also leads to the save below.
		    for (int i = 0; i < aih.Count; i++)
			{
				for (int j = 0; j < aiu.Count; j++)
				{
					if (aih[i].StartsWith(aiu[j], ignoreCase))
					{
						aih[i] = string.Empty;
                        agv = true;
						break;
					}
				}
			}

			if (agv == true)
			{
				SaveList(StringLookup.btg(-1445417139), ref aih);
                // FileList.va is called only when targetBuild is below apc, and only after aih has
                // been saved.
                if (targetBuild < apc)
				{
					FileList.va(StringLookup.btg(-1445445391));
				}
			}
            avo.aei(avo.bvm() + 1);
			// The last stage runs only when targetBuild equals apf.
			if (targetBuild == apf)
			{
				listFile = (StringLookup.btg(-1445417032));

				if (HasMatchingFile(listFile))
				{
					StringCollection lines = new StringCollection();
					ProcessList(listFile, ref lines);
					bool changed = false;
					// entries is taken from the section before ConfigUtil.hp is called on lines
					// with the same section name. Each entry, changed or not, is then passed back
					// to biz with lines and that name.
					string[] entries = GetSectionLines(ref lines, StringLookup.btg(-1445417047));
					ConfigUtil.hp(ref lines, StringLookup.btg(-1445417047));

					for (int k = 0; k < entries.Length; k++)
					{
						// Either of two prefixes causes a biz call on aie, prepends a looked-up
						// text to the entry and sets changed. An entry equal to one of three texts
						// only causes a biz call on aie with a suffix added, and leaves changed as
						// it was.
						if (entries[k].StartsWith(StringLookup.btg(-1445419381), ignoreCase))
						{
							biz(StringLookup.btg(-1445417083), ref aie, StringLookup.btg(-1445416964));
							entries[k] = StringLookup.btg(-1445237342) + entries[k];
							changed = true;
						}
						else if (entries[k].StartsWith(StringLookup.btg(-1445419293), ignoreCase))
						{
							biz(StringLookup.btg(-1445416980), ref aie, StringLookup.btg(-1445416964));
							entries[k] = StringLookup.btg(-1445237342) + entries[k];
							changed = true;
						}
						else if (entries[k].Equals(StringLookup.btg(-1445318890), ignoreCase) || entries[k].Equals(StringLookup.btg(-1445318873), ignoreCase) || entries[k].Equals(StringLookup.btg(-1445270007), ignoreCase))
						{
							biz(entries[k] + StringLookup.btg(-1445417020), ref aie, StringLookup.btg(-1445416964));
						}

						biz(entries[k], ref lines, StringLookup.btg(-1445417047));
					}

					// A line is blanked when it starts with an aiz value, or ends with a looked-up
					// text followed by that value; break stops at the first aiz match for each
					// line.
					for (int k = 0; k < lines.Count; k++)
					{
						foreach (string removed in aiz)
						{
							if (lines[k].StartsWith(removed, ignoreCase) || lines[k].EndsWith(StringLookup.btg(-1445239204) + removed, ignoreCase))
							{
								lines[k] = string.Empty;
								changed = true;
								break;
							}
						}
					}

					// The file is written only when a prefixed entry or an aiz match set changed;
					// otherwise it stays as read, even though lines was passed to ConfigUtil.hp
					// and biz.
					if (changed == true)
					{
						SaveList(listFile, ref lines);
					}
				}
			}
		}
		catch (Exception ex)
		{
			// GetBaseException unwraps inner exceptions, and only the simple type Name is
			// compared, with the default case-sensitive Equals.
			if (!ex.GetBaseException().GetType().Name.Equals(StringLookup.btg(-1445434156)))
				MessageBox.Show(this.Owner, StringLookup.btg(-1445417016) + ex.Message + StringLookup.btg(-1445233652) + textTable[406], textTable[624], MessageBoxButtons.OK, MessageBoxIcon.Error);
		}
	}

    /// <summary>
    /// Puts fileName into sourcePath, taking the first source that exists in a fixed order.
    /// primaryFolder is tried first with the plain, trailing-character and appended names, then the
    /// same three in secondaryFolder, then six looked-up subfolders of sourcePath with the plain
    /// name only. Plain copies delete the target first, since File.Copy without overwrite fails on
    /// an existing file. An empty fileName makes the first Substring throw. When no source exists,
    /// the not-found message and then the missing-target message both appear.
    /// </summary>
    public static void CopyFileWithFallback(string fileName)
    {
        // The last character is replaced by a looked-up text, while appendedName keeps it; for
        // abc.inf the two names are abc.in and abc.inf, each followed by that text.
        string compressedName = fileName.Substring(0, fileName.Length - 1) + (StringLookup.btg(-1445446493));
        string appendedName = fileName + (StringLookup.btg(-1445446493));
        string primaryFolder = sourcePath + (StringLookup.btg(-1445439731));
        string secondaryFolder = sourcePath + (StringLookup.btg(-1445439713));
        string targetPath = sourcePath + System.IO.Path.DirectorySeparatorChar + fileName;
        int extensionLength = 0;
        // extensionLength stays 0 unless the name contains dot, and 0 counts as a short extension.
        // GetExtension gives ".inf" for "abc.inf", so the length is 3. A name without an extension
        // gives -1, which is also short.
        if (fileName.IndexOf(dot) > -1)
		{
            try
			{
                // A failure from GetExtension shows its message and ends the method before any
                // copy is tried.
                extensionLength = System.IO.Path.GetExtension(fileName).Length - 1;
            }
			catch (Exception ex)
			{
                MessageBox.Show(ex.Message);
                return;
            }
        }
        // An extension of exactly three characters allows the trailing-character variant, and a
        // shorter one allows the appended variant. Four or more characters leave only plain-name
        // copies, so abc.html never uses either variant.
        bool hasFullExtension = extensionLength == 3;
        bool hasShortExtension = extensionLength < 3;

        if (System.IO.File.Exists(primaryFolder + fileName))
		{
            MainForm.DeleteFileIfExists(targetPath);
            System.IO.File.Copy(primaryFolder + fileName, targetPath);
        }
		else if (System.IO.File.Exists(primaryFolder + compressedName) && hasFullExtension)
		{
            MainForm.bja(primaryFolder + compressedName, sourcePath);

            // If bja leaves no target, the user may answer Yes. Any plain-named file in
            // primaryFolder is then deleted so File.Move does not fail on it, and the
            // trailing-character file is renamed to the plain name and copied. This retry exists
            // only for this branch.
            if (!System.IO.File.Exists(targetPath))
			{
                if (MessageBox.Show(LangStrings[1555] + space + fileName + (StringLookup.btg(-1445417935)) + LangStrings[1549] + (StringLookup.btg(-1445233652)) + LangStrings[1556], LangStrings[624], MessageBoxButtons.YesNo, MessageBoxIcon.Error) == DialogResult.Yes)
				{
                    MainForm.DeleteFileIfExists(primaryFolder + fileName);
                    System.IO.File.Move(primaryFolder + compressedName, primaryFolder + fileName);
                    System.IO.File.Copy(primaryFolder + fileName, targetPath);
                }
            }
        }
		else if (System.IO.File.Exists(primaryFolder + appendedName) && hasShortExtension)
		{
            // Unlike the plain copies, the bja branches do not delete an existing target first.
            MainForm.bja(primaryFolder + appendedName, sourcePath);
        }
		else if (System.IO.File.Exists(secondaryFolder + fileName))
		{
            MainForm.DeleteFileIfExists(targetPath);
            System.IO.File.Copy(secondaryFolder + fileName, targetPath);
        }
		else if (System.IO.File.Exists(secondaryFolder + compressedName) && hasFullExtension)
		{
            MainForm.bja(secondaryFolder + compressedName, sourcePath);
        }
		else if (System.IO.File.Exists(secondaryFolder + appendedName) && hasShortExtension)
		{
            MainForm.bja(secondaryFolder + appendedName, sourcePath);
        }
		else if (System.IO.File.Exists(sourcePath + (StringLookup.btg(-1445419215)) + fileName))
        {
            // This and the next five branches try sourcePath joined with a looked-up subfolder
            // text and the plain name, in order, and stop at the first that exists.
            MainForm.DeleteFileIfExists(targetPath);
            System.IO.File.Copy(sourcePath + (StringLookup.btg(-1445419215)) + fileName, targetPath);
        }
		else if (System.IO.File.Exists(sourcePath + (StringLookup.btg(-1445419246)) + fileName))
        {
            MainForm.DeleteFileIfExists(targetPath);
            System.IO.File.Copy(sourcePath + (StringLookup.btg(-1445419246)) + fileName, targetPath);
        }
		else if (System.IO.File.Exists(sourcePath + (StringLookup.btg(-1445419152)) + fileName))
        {
            MainForm.DeleteFileIfExists(targetPath);
            System.IO.File.Copy(sourcePath + (StringLookup.btg(-1445419152)) + fileName, targetPath);
        }
		else if (System.IO.File.Exists(sourcePath + (StringLookup.btg(-1445419229)) + fileName))
        {
            MainForm.DeleteFileIfExists(targetPath);
            System.IO.File.Copy(sourcePath + (StringLookup.btg(-1445419229)) + fileName, targetPath);
        }
		else if (System.IO.File.Exists(sourcePath + (StringLookup.btg(-1445419263)) + fileName))
        {
            MainForm.DeleteFileIfExists(targetPath);
            System.IO.File.Copy(sourcePath + (StringLookup.btg(-1445419263)) + fileName, targetPath);
        }
		else if (System.IO.File.Exists(sourcePath + (StringLookup.btg(-1445419161)) + fileName))
        {
            MainForm.DeleteFileIfExists(targetPath);
            System.IO.File.Copy(sourcePath + (StringLookup.btg(-1445419161)) + fileName, targetPath);
        }
		else
		{
            MessageBox.Show(LangStrings[888] + (StringLookup.btg(-1445439494)) + fileName, LangStrings[624], MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        // This check runs after every branch. A source that was found but produced no target, or
        // no source at all, still ends in this message.
        if (!System.IO.File.Exists(targetPath))
		{
            MessageBox.Show(LangStrings[1555] + space + fileName + (StringLookup.btg(-1445417925)) + LangStrings[1549], LangStrings[624], MessageBoxButtons.OK, MessageBoxIcon.Error);
        }
    }

    /// <summary>
    /// Deletes a folder tree after setting the folder and every file found to
    /// FileAttributes.Normal, because read-only entries make Directory.Delete fail. Subfolders are
    /// handled by recursion before the parent's Delete. Any exception is swallowed, so a failure
    /// leaves the rest in place with no message; a missing path does nothing.
    /// </summary>
    public static void DeleteDirectoryForce(string path)
    {
        if (System.IO.Directory.Exists(path))
		{
            DirectoryInfo directory = new DirectoryInfo(path);

            try
			{
                System.IO.File.SetAttributes(path, FileAttributes.Normal);

                FileInfo[] files = directory.GetFiles();

                foreach (FileInfo file in files)
				{
                    System.IO.File.SetAttributes(file.FullName, FileAttributes.Normal);
                }

                DirectoryInfo[] subDirectories = directory.GetDirectories();

                foreach (DirectoryInfo subDirectory in subDirectories)
				{
                    // A failure inside a subfolder is swallowed in that call, and the parent's
                    // recursive Delete may then fail and be swallowed too.
                    DeleteDirectoryForce(subDirectory.FullName);
                }

                System.IO.Directory.Delete(path, true);
            }
			catch
			{
            }
        }
    }

	/// <summary>
	/// afv is reset first because CountFiles only adds to it. progress gets 0 through aei, and
	/// then, through aej, the value read by bvr plus the counted total.
	/// </summary>
	public void CountFilesWithProgress(string path, ProgressPanel progress)
	{
		afv = 0;
		CountFiles(path);
        progress.aei(0);
        progress.aej(progress.bvr() + afv);
	}

	/// <summary>
	/// Adds the number of files directly in path to afv, then recurses into each subfolder; a tree
	/// with 2 files at the top and 3 in one subfolder adds 5. If GetFiles or GetDirectories throws,
	/// that folder's subfolders are not visited, though files counted by a successful GetFiles stay
	/// in afv. The message is skipped for errors whose base exception type Name matches the
	/// looked-up text.
	/// </summary>
	public void CountFiles(string path)
    {
        DirectoryInfo directory = new DirectoryInfo(path);
        DirectoryInfo[] subDirectories;

        try
        {
            afv += directory.GetFiles().Length;
            subDirectories = directory.GetDirectories();
        }
        catch (Exception ex)
        {
			if (!ex.GetBaseException().GetType().Name.Equals(StringLookup.btg(-1445434156)))
				MessageBox.Show(this.Owner, ex.Message);
            return;
        }

        foreach (DirectoryInfo subDirectory in subDirectories)
        {
            CountFiles(subDirectory.FullName);
        }
    }

    /// <summary>
    /// Returns the value of the first line whose key matches and which holds the looked-up quote
    /// text: everything after the first equalsSign, trimmed, with '"' stripped from both ends. A
    /// matching line without the quote text is passed over and the search goes on. When nothing
    /// qualifies, the key itself comes back, so callers test for a miss by comparing the result
    /// with the key. With equalsSign as =, key Name and line Name = "abc", the result is abc.
    /// </summary>
    public string GetSettingValue(ref StringCollection lines, string key)
    {
        string prefix = key + equalsSign;
        
        for (int i = 0; i < lines.Count; i++)
        {
            // A key matches either directly followed by equalsSign, or followed by whitespace with equalsSign
            // later on the line. Only lines that also hold the looked-up quote text are used.
            if (lines[i].StartsWith(prefix, ignoreCase) || (lines[i].StartsWith(key, ignoreCase) && lines[i].Length > key.Length && Char.IsWhiteSpace(lines[i], key.Length) && lines[i].IndexOf(equalsSign) > -1))
            {
                if (lines[i].IndexOf(StringLookup.btg(-1445330342)) > -1)
                {
                    return lines[i].Substring(lines[i].IndexOf(equalsSign) + 1).Trim().Trim('"');
                }
            }
        }

        return key;
    }

    /// <summary>
    /// Same as the StringCollection GetSettingValue, but the key must be followed by a looked-up
    /// separator text instead of equalsSign. The value starts one character after where that text
    /// begins, so a longer separator leaves its remaining characters in front of the value before
    /// Trim.
    /// </summary>
    public string ReadKeyValue(ref StringCollection lines, string key)
    {
        string prefix = key + (StringLookup.btg(-1445417940));
        
        for (int i = 0; i < lines.Count; i++)
        {
            if (lines[i].StartsWith(prefix, ignoreCase) || (lines[i].StartsWith(key, ignoreCase) && lines[i].Length > key.Length && Char.IsWhiteSpace(lines[i], key.Length) && lines[i].IndexOf(StringLookup.btg(-1445417940)) > -1))
            {
                if (lines[i].IndexOf(StringLookup.btg(-1445330342)) > -1)
                {
                    return lines[i].Substring(lines[i].IndexOf(StringLookup.btg(-1445417940)) + 1).Trim().Trim('"');
                }
            }
        }

        return key;
    }

    /// <summary>
    /// Array form of GetSettingValue with the same rules: quote text required, first qualifying
    /// line wins, key returned on a miss.
    /// </summary>
    public string GetSettingValue(ref string[] lines, string key)
    {
        string prefix = key + equalsSign;
        
        for (int i = 0; i < lines.Length; i++)
        {
            if (lines[i].StartsWith(prefix, ignoreCase) || (lines[i].StartsWith(key, ignoreCase) && lines[i].Length > key.Length && Char.IsWhiteSpace(lines[i], key.Length) && lines[i].IndexOf(equalsSign) > -1))
            {
                if (lines[i].IndexOf(StringLookup.btg(-1445330342)) > -1)
                {
                    return lines[i].Substring(lines[i].IndexOf(equalsSign) + 1).Trim().Trim('"');
                }
            }
        }

        return key;
    }

    /// <summary>
    /// Unlike GetSettingValue, no quote text is required: the first line whose key matches returns
    /// its value, quoted or not. A line Size = 10 with key Size gives 10 when equalsSign is =.
    /// </summary>
    public string ReadKeyValue(ref string[] lines, string key)
    {
        string prefix = key + equalsSign;

        for (int i = 0; i < lines.Length; i++)
        {
            if (lines[i].StartsWith(prefix, ignoreCase) || (lines[i].StartsWith(key, ignoreCase) && lines[i].Length > key.Length && Char.IsWhiteSpace(lines[i], key.Length) && lines[i].IndexOf(equalsSign) > -1))
            {
                return lines[i].Substring(lines[i].IndexOf(equalsSign) + 1).Trim().Trim('"');
            }
        }

        return key;
    }

    /// <summary>
    /// Reads only equalsSign and ignoreCase, no instance state, and requires no quote text.
    /// LoadConfigFile uses it, so a missing key leaves the key text itself in the textTable slot.
    /// </summary>
    public static string ReadKeyValueStatic(ref StringCollection lines, string key)
    {
        string prefix = key + equalsSign;
        
        for (int i = 0; i < lines.Count; i++)
        {
            if (lines[i].StartsWith(prefix, ignoreCase) || (lines[i].StartsWith(key, ignoreCase) && lines[i].Length > key.Length && Char.IsWhiteSpace(lines[i], key.Length) && lines[i].IndexOf(equalsSign) > -1))
            {
                return lines[i].Substring(lines[i].IndexOf(equalsSign) + 1).Trim().Trim('"');
            }
        }

        return key;
    }

    /// <summary>
    /// Rewrites the value of the first line that starts with key plus space or key plus equalsSign
    /// and holds the looked-up quote text; a tab after the key does not match here. An empty or
    /// whitespace-only value changes nothing, and a missing key adds no line. If a line matched
    /// through the space form holds no equalsSign, IndexOf gives -1, the kept part is empty, and
    /// the whole line becomes the new value text.
    /// </summary>
    private void SetSettingValue(ref StringCollection lines, string key, string value, bool raw)
    {
        if (value.Trim().Length > 0)
        {
            string spacedPrefix = key + space;
            string prefix = key + equalsSign;
            
            for (int i = 0; i < lines.Count; i++)
            {
                if (lines[i].StartsWith(spacedPrefix, ignoreCase) || lines[i].StartsWith(prefix, ignoreCase))
                {
                    if (lines[i].IndexOf(StringLookup.btg(-1445330342)) > -1)
                    {
                        // Everything up to and including the first equalsSign is kept. raw writes the
                        // value as given; otherwise it is wrapped in the looked-up quote text.
                        // Only the first qualifying line is rewritten.
                        if (raw)
						    lines[i] = lines[i].Substring(0, lines[i].IndexOf(equalsSign) + 1) + value;
                        else
                            lines[i] = lines[i].Substring(0, lines[i].IndexOf(equalsSign) + 1) + (StringLookup.btg(-1445330342)) + value + (StringLookup.btg(-1445330342));
                        
                        break;
                    }
                }
            }
        }
    }

    /// <summary>
    /// Refills entries with one name-and-target pair per line that starts with prefix and holds a
    /// looked-up marker in any case. The target is the text after the last comma, trimmed and
    /// unquoted. When it starts with a looked-up text, it is replaced by a GetSettingValue lookup
    /// in ain using the target with '%' trimmed from both ends, so %Dir% looks up Dir and a miss
    /// returns Dir.
    /// </summary>
    private void CollectLinkEntries(ref StringCollection lines, string prefix, ref StringCollection entries)
    {
        // entries is cleared first, so it holds only pairs from this call; an empty lines or no
        // matching line leaves it empty.
        entries.Clear();
        string marker = (StringLookup.btg(-1445417964));
        
        for (int i = 0; i < lines.Count; i++)
        {
            if (lines[i].StartsWith(prefix, ignoreCase))
            {
                if (lines[i].IndexOf(marker, ignoreCase) > -1)
                {
                    string target = lines[i].Substring(lines[i].LastIndexOf(comma) + 1).Trim().Trim('"');

                    if (target.StartsWith((StringLookup.btg(-1445258816))))
                        target = GetSettingValue(ref ain, target.Trim(new char[]{'%'}));

                    // The name starts after the last DirectorySeparatorChar and stops three
                    // characters before the marker: with the separator at 10 and the marker at 20,
                    // Substring(11, 7) takes characters 11 to 17. A line without a separator
                    // starts at 0, and a marker too close to the start gives a negative length,
                    // which throws ArgumentOutOfRangeException.
                    string name = lines[i].Substring(lines[i].LastIndexOf(System.IO.Path.DirectorySeparatorChar) + 1, lines[i].IndexOf(marker, ignoreCase) - lines[i].LastIndexOf(System.IO.Path.DirectorySeparatorChar) - 3);
                    entries.Add(name + (StringLookup.btg(-1445459727)) + target);
                }
            }
        }
    }

    /// <summary>
    /// Refills entries from lines starting with prefix that hold a looked-up marker in any case.
    /// The name is the trimmed text before the first occurrence of one looked-up text. The key
    /// starts 11 characters after where another looked-up text begins, and is trimmed, unquoted and
    /// stripped of '%'. It is resolved against the same lines with GetSettingValue, then '&amp;' is
    /// trimmed from both ends of the result; a missing key yields the key.
    /// </summary>
    private void CollectPathEntries(ref StringCollection lines, string prefix, ref StringCollection entries)
    {
        entries.Clear();
        string marker = (StringLookup.btg(-1445417984));

        for (int i = 0; i < lines.Count; i++)
        {
            // The prefix is compared without ignoreCase here, unlike the other searches.
            if (lines[i].StartsWith(prefix) && lines[i].IndexOf(marker, ignoreCase) > -1)
            {
                string name = lines[i].Substring(0, lines[i].IndexOf(StringLookup.btg(-1445417872))).Trim();
                string target = GetSettingValue(ref lines, lines[i].Substring(lines[i].IndexOf(StringLookup.btg(-1445431650), ignoreCase) + 11).Trim().Trim('"').Trim(new char[]{'%'}));

                entries.Add(name + (StringLookup.btg(-1445459727)) + target.Trim(new char[]{'&'}));
            }
        }
    }
	
	/// <summary>
	/// Reads fileName and fills fourteen textTable slots, 50, 1433 and 1443 to 1454, with
	/// ReadKeyValueStatic, so any missing key leaves its own text in the slot. When HasMatchingFile
	/// finds one looked-up name, that file is placed with CopyFileWithFallback. textTable[1435] is
	/// then filled by ReadPathBuffer(aqc.ResolvedPath, 5000u) for a path under sourcePath, and that
	/// path is deleted afterwards.
	/// </summary>
	private void LoadConfigFile(string fileName)
	{
        StringCollection lines = new StringCollection();
        ProcessList(fileName, ref lines);

        textTable[50] = ReadKeyValueStatic(ref lines, StringLookup.btg(-1445417862));
        textTable[1433] = ReadKeyValueStatic(ref lines, StringLookup.btg(-1445417892));
        textTable[1443] = ReadKeyValueStatic(ref lines, StringLookup.btg(-1445417906));
        textTable[1444] = ReadKeyValueStatic(ref lines, StringLookup.btg(-1445417799));
        textTable[1445] = ReadKeyValueStatic(ref lines, StringLookup.btg(-1445417836));
        textTable[1446] = ReadKeyValueStatic(ref lines, StringLookup.btg(-1445417853));
        textTable[1447] = ReadKeyValueStatic(ref lines, StringLookup.btg(-1445417734));
        textTable[1448] = ReadKeyValueStatic(ref lines, StringLookup.btg(-1445417772));
        textTable[1449] = ReadKeyValueStatic(ref lines, StringLookup.btg(-1445417791));
        textTable[1450] = ReadKeyValueStatic(ref lines, StringLookup.btg(-1445417666));
        textTable[1451] = ReadKeyValueStatic(ref lines, StringLookup.btg(-1445417705));
        textTable[1452] = ReadKeyValueStatic(ref lines, StringLookup.btg(-1445417720));
        textTable[1453] = ReadKeyValueStatic(ref lines, StringLookup.btg(-1445417632));
        textTable[1454] = ReadKeyValueStatic(ref lines, StringLookup.btg(-1445417636));
       
        if (HasMatchingFile(StringLookup.btg(-1445438310)))
        {
            MainForm.CopyFileWithFallback((StringLookup.btg(-1445438310)));
            aqc = new FileEntry(string.Empty, sourcePath + (StringLookup.btg(-1445417655)));
            textTable[1435] = ReadPathBuffer(aqc.ResolvedPath, 5000u);
            MainForm.DeleteFileIfExists(sourcePath + (StringLookup.btg(-1445417655)));
        }
	}
	
	/// <summary>
	/// Loads the settings lists and derives values from them, and the order matters because later
	/// steps read earlier results. ain must be loaded before CollectLinkEntries resolves targets in
	/// it, aig before akz is built from it, and air deduplicated before anj and ank are looked up.
	/// With no accepted config file in workingFolder the process exits.
	/// </summary>
	private void LoadAllSettings()
	{
	    ProcessList(StringLookup.btg(-1445420696), ref ain);
        
        ProcessList(StringLookup.btg(-1445417543), ref aif);
        // Duplicate section headers are merged out before biz runs on the list with a looked-up
        // section name and false.
        RemoveDuplicateSections(ref aif);
        biz(ref aif, StringLookup.btg(-1445417558), false);

        ProcessList(StringLookup.btg(-1445417570), ref aie);
        RemoveDuplicateSections(ref aie);
        ConfigUtil.hp(ref aie, StringLookup.btg(-1445417591));
        ConfigUtil.hp(ref aie, StringLookup.btg(-1445417491));
        biz(ref aie, StringLookup.btg(-1445417535), false);

        // The two branches mirror each other: includeSecondaryFolders decides which of two
        // looked-up section names goes to biz, and which goes, with a second name, to
        // ConfigUtil.hp.
        if (includeSecondaryFolders)
        {
            ConfigUtil.hp(ref aie, StringLookup.btg(-1445418440));
            ConfigUtil.hp(ref aie, StringLookup.btg(-1445460208));
            biz(ref aie, StringLookup.btg(-1445418477), false);
        }
        else
        {
            ConfigUtil.hp(ref aie, StringLookup.btg(-1445418477));
            ConfigUtil.hp(ref aie, StringLookup.btg(-1445460173));
            biz(ref aie, StringLookup.btg(-1445418440), false);
        }

        biz(ref aie, StringLookup.btg(-1445418384), false);

        ProcessList(StringLookup.btg(-1445418400), ref aip);
        ProcessList(StringLookup.btg(-1445417139), ref aih);
        ProcessList(StringLookup.btg(-1445419891), ref ajh);
        ProcessList(StringLookup.btg(-1445419777), ref aji);
        ProcessList(StringLookup.btg(-1445419798), ref ajj);
        ProcessList(StringLookup.btg(-1445418414), ref ajk);

        ProcessList(StringLookup.btg(-1445439643), ref aig);
        ProcessList(StringLookup.btg(-1445419886), ref air);

        RemoveDuplicateSections(ref air);

        // A result equal to the key means the key was missing, and a looked-up default is used.
        // Otherwise only the part before the first DirectorySeparatorChar is kept, so Files\Extra
        // becomes Files.
        anj = GetSettingValue(ref air, StringLookup.btg(-1445418420));
        if (anj.Equals(StringLookup.btg(-1445418420)))
        {
            anj = StringLookup.btg(-1445418306);
        }
        else
        {
            if (anj.IndexOf(System.IO.Path.DirectorySeparatorChar) > -1)
                anj = anj.Substring(0, anj.IndexOf(System.IO.Path.DirectorySeparatorChar));
        }

        // The same miss test applies to ank, but a found value is kept whole, separators included.
        ank = GetSettingValue(ref air, StringLookup.btg(-1445418327));
        if (ank.Equals(StringLookup.btg(-1445418327)))
        {
            ank = StringLookup.btg(-1445418344);
        }
        
        azg.Text = System.IO.Path.DirectorySeparatorChar + ank;

        // Each pair checks two names in workingFolder, and the first pair with any existing file
        // decides which file LoadConfigFile reads; in each pair, the second name is the one
        // loaded. Environment.Exit(0) ends the process right after the message, so nothing below
        // runs without a config file.
        if (System.IO.File.Exists(workingFolder + (StringLookup.btg(-1445418252))) || System.IO.File.Exists(workingFolder + (StringLookup.btg(-1445320164))))
        {
            LoadConfigFile(StringLookup.btg(-1445320164));
        }
        else if (System.IO.File.Exists(workingFolder + (StringLookup.btg(-1445418266))) || System.IO.File.Exists(workingFolder + (StringLookup.btg(-1445320065))))
        {
            LoadConfigFile(StringLookup.btg(-1445320065));
        }
        else if (System.IO.File.Exists(workingFolder + (StringLookup.btg(-1445418288))) || System.IO.File.Exists(workingFolder + (StringLookup.btg(-1445418302))))
        {
            LoadConfigFile((StringLookup.btg(-1445418302)));
        }
        else
        {
            MessageBox.Show((StringLookup.btg(-1445418180)));
            Environment.Exit(0);
        }

        // ala gets one pair per ain line with the looked-up prefix and marker, with targets
        // resolved against ain itself.
        CollectLinkEntries(ref ain, (StringLookup.btg(-1445418160)), ref ala);

        // akz is rebuilt from scratch out of three sections of aig, in this order, each read with
        // string.Empty as the third argument.
        akz.Clear();
        akz.AddRange(MainForm.GetFilteredSectionLines(ref aig, (StringLookup.btg(-1445439518)), string.Empty));
        akz.AddRange(MainForm.GetFilteredSectionLines(ref aig, (StringLookup.btg(-1445418073)), string.Empty));
        akz.AddRange(MainForm.GetFilteredSectionLines(ref aig, (StringLookup.btg(-1445418084)), string.Empty));
        
        CollectPathEntries(ref aik, (StringLookup.btg(-1445418110)), ref alb);

        StringCollection lines = new StringCollection();

        // All five lists are cleared before the file test, so they stay empty when HasMatchingFile
        // finds nothing.
        ajo.Clear();
        ajp.Clear();
        ajq.Clear();
        ajr.Clear();
        ajs.Clear();

        if (HasMatchingFile(StringLookup.btg(-1445418033)))
        {
            // The file tested and the file read use two different looked-up names.
            ProcessList(StringLookup.btg(-1445418945), ref lines);
            ajo.AddRange(MainForm.GetFilteredSectionLines(ref lines, (StringLookup.btg(-1445418961)), string.Empty));
            ajp.AddRange(MainForm.GetFilteredSectionLines(ref lines, (StringLookup.btg(-1445418985)), string.Empty));
            ajq.AddRange(MainForm.GetFilteredSectionLines(ref lines, (StringLookup.btg(-1445418984)), string.Empty));

            // aqv is raised past the largest number found after aqu in ajq. It is not reset here,
            // so it only grows: with aqv at 3 and numbers 2 and 7, aqv ends at 8. Numbers starting
            // with a looked-up text are skipped.
            foreach (string entry in ajq)
            {
                if (entry.StartsWith(aqu))
                {
                    string number = entry.Substring(aqu.Length);
                    // The number ends at the first '"'. An entry with no '"' after aqu makes
                    // Substring throw, and a non-numeric number makes Convert.ToInt32 throw
                    // FormatException; neither is caught here.
                    number = number.Substring(0, number.IndexOf('"'));

                    if (!number.StartsWith((StringLookup.btg(-1445419007))))
                    {
                        int index = Convert.ToInt32(number);

                        if (index >= aqv)
                            aqv = index + 1;
                    }
                }
            }

            ajr.AddRange(MainForm.GetFilteredSectionLines(ref lines, (StringLookup.btg(-1445247351)), string.Empty));
            ajs.AddRange(MainForm.GetFilteredSectionLines(ref lines, (StringLookup.btg(-1445247247)), string.Empty));
        }
    }

    /// <summary>
    /// Disables ask and sets avp's text to textTable[437], going through Invoke when InvokeRequired
    /// reports a call from another thread; Invoke waits until the UI thread has run the change.
    /// Then agu is cleared, and CopyDirectoryTree runs on the calling thread with sourcePath and
    /// aol. OnActionButtonClick sets agu back to true.
    /// </summary>
    private void ShowBusyState()
	{
		if (this.ask.InvokeRequired)
		{
			this.ask.Invoke(new SetButtonEnabledHandler(biz), new object[]{this.ask, false});
		}
		else
		{
			this.ask.Enabled = false;
		}
		
		if (this.avp.InvokeRequired)
		{
			this.avp.Invoke(new SetLabelTextHandler(biz), new object[]{this.avp, textTable[437]});
		}
		else
		{
			this.avp.Text = textTable[437];
		}

		this.agu = false;
        this.CopyDirectoryTree(sourcePath, this.aol, true, true);
	}
	
	/// <summary>
	/// Returns the text of the first ajh line starting with the primary key, from the first
	/// looked-up quote text onward, with '"' trimmed from both ends. The secondary key is tried in
	/// a second full pass only when no line has the primary key, so a primary match wins even if it
	/// comes later. null means neither key was found. A matching line without the quote text makes
	/// Substring(-1) throw.
	/// </summary>
	private string FindEntryValue(string name)
	{
		string primaryKey = (StringLookup.btg(-1445418999)) + name + (StringLookup.btg(-1445418884));
        string secondaryKey = (StringLookup.btg(-1445418999)) + name + (StringLookup.btg(-1445418900));

        for (int i = 0; i < ajh.Count; i++)
        {
            if (ajh[i].StartsWith(primaryKey, ignoreCase))
            {
                return ajh[i].Substring(ajh[i].IndexOf(StringLookup.btg(-1445330342))).Trim('"');
            }
        }

        for (int i = 0; i < ajh.Count; i++)
        {
            if (ajh[i].StartsWith(secondaryKey, ignoreCase))
            {
                return ajh[i].Substring(ajh[i].IndexOf(StringLookup.btg(-1445330342))).Trim('"');
            }
        }

        return null;
	}
	
	/// <summary>
	/// Clears ahy, then searches aji like FindEntryValue: one pass for the first three keys, which
	/// share one priority, and a second pass for the last two. The five keys join three looked-up
	/// prefixes and three looked-up suffixes around name; null means no match.
	/// </summary>
	private string FindAlternateValue(string name)
	{
        ahy = false;
        string firstKey = (StringLookup.btg(-1445418913)) + name + (StringLookup.btg(-1445418929));
        string secondKey = (StringLookup.btg(-1445418822)) + name + (StringLookup.btg(-1445418929));
        string thirdKey = (StringLookup.btg(-1445418839)) + name + (StringLookup.btg(-1445418861));
        string fourthKey = (StringLookup.btg(-1445418913)) + name + (StringLookup.btg(-1445418870));
        string fifthKey = (StringLookup.btg(-1445418822)) + name + (StringLookup.btg(-1445418870));

        for (int i = 0; i < aji.Count; i++)
        {
            if (aji[i].StartsWith(firstKey, ignoreCase) || aji[i].StartsWith(secondKey, ignoreCase) || aji[i].StartsWith(thirdKey, ignoreCase))
            {
                return aji[i].Substring(aji[i].IndexOf(StringLookup.btg(-1445330342))).Trim('"');
            }
        }

        for (int i = 0; i < aji.Count; i++)
        {
            if (aji[i].StartsWith(fourthKey, ignoreCase) || aji[i].StartsWith(fifthKey, ignoreCase))
            {
                return aji[i].Substring(aji[i].IndexOf(StringLookup.btg(-1445330342))).Trim('"');
            }
        }

        return null;
	}
	
	/// <summary>
	/// Like FindEntryValue, but over ajj, with keys formed as name plus one of two looked-up
	/// suffixes; ahy is cleared on every call, found or not.
	/// </summary>
	private string FindPrimarySetting(string name)
	{
        ahy = false;
        string firstKey = name + (StringLookup.btg(-1445418772));
        string secondKey = name + (StringLookup.btg(-1445418797));
        
        for (int i = 0; i < ajj.Count; i++)
        {
            if (ajj[i].StartsWith(firstKey, ignoreCase))
            {
                return ajj[i].Substring(ajj[i].IndexOf(StringLookup.btg(-1445330342))).Trim('"');
            }
        }

        for (int i = 0; i < ajj.Count; i++)
        {
            if (ajj[i].StartsWith(secondKey, ignoreCase))
            {
                return ajj[i].Substring(ajj[i].IndexOf(StringLookup.btg(-1445330342))).Trim('"');
            }
        }

        return null;
	}
	
	/// <summary>
	/// Same search as FindPrimarySetting with the same suffixes, but over ajk.
	/// </summary>
	private string FindSecondarySetting(string name)
	{
        ahy = false;
        string firstKey = name + (StringLookup.btg(-1445418772));
        string secondKey = name + (StringLookup.btg(-1445418797));

        for (int i = 0; i < ajk.Count; i++)
        {
            if (ajk[i].StartsWith(firstKey, ignoreCase))
            {
                return ajk[i].Substring(ajk[i].IndexOf(StringLookup.btg(-1445330342))).Trim('"');
            }
        }

        for (int i = 0; i < ajk.Count; i++)
        {
            if (ajk[i].StartsWith(secondKey, ignoreCase))
            {
                return ajk[i].Substring(ajk[i].IndexOf(StringLookup.btg(-1445330342))).Trim('"');
            }
        }

        return null;
	}

    /// <summary>
    /// When auu shows textTable[34], asks for confirmation with No as the default button. Yes sets
    /// agu, changes auu's text, hides atr, enables ask and updates avp, while No changes nothing.
    /// With any other auu text, bja(true) is called without asking.
    /// </summary>
    private void OnActionButtonClick(object sender, EventArgs e)
    {
        if (this.auu.Text.Equals(textTable[34]))
        {
            DialogResult result = MessageBox.Show(this.Owner, textTable[1149], textTable[7], MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);

            if (((Object)result).Equals(System.Windows.Forms.DialogResult.Yes))
            {
                this.agu = true;
                this.auu.Text = textTable[436];
                this.atr.Hide();
                this.ask.Enabled = true;
                this.avp.Text = textTable[24];
                return;
            }
        }
        else
        {
            this.bja(true);
        }
    }

	/// <summary>
	/// Keeps lines that are neither empty after Trim nor equal after Trim to one looked-up text,
	/// with their original spacing. It refills the same collection object, so any other reference
	/// to it sees the result. For "a", "  ", " b" the list becomes "a", " b".
	/// </summary>
	public static void RemoveBlankLines(ref StringCollection lines)
	{
		StringCollection kept = new StringCollection();
		
        for (int i = 0; i < lines.Count; i++)
		{
			string trimmed = lines[i].Trim();
            if (trimmed.Length != 0 && !trimmed.Equals(StringLookup.btg(-1445418809)))
				kept.Add(lines[i]);
		}
		
		lines.Clear();
		
		for (int i = 0; i < kept.Count; i++)
		{
			lines.Add(kept[i]);
		}
	}

	/// <summary>
	/// Rebuilds lines from section headers, which are lines starting with a looked-up text, each
	/// followed by what GetFilteredSectionLines returns for its name. Headers are compared in lower
	/// case over the whole line, so [Main] and [main] count once and only the first is kept, while
	/// trailing spaces make two headers differ. Lines before the first header are dropped.
	/// </summary>
	public static void RemoveDuplicateSections(ref StringCollection lines)
	{
		StringCollection result = new StringCollection();
		StringCollection seen = new StringCollection();
		
		for (int i = 0; i < lines.Count; i++)
		{
			if (lines[i].StartsWith((StringLookup.btg(-1445322295))))
			{
				string key = lines[i].ToLowerInvariant();
				
				if (!seen.Contains(key))
				{
					seen.Add(key);
					result.Add(lines[i]);
					// The name has every leading '[' and trailing ']' removed after Trim, so
					// [Main] reads section Main. lines is still the unmodified input here, since
					// it is cleared only after the loop.
					result.AddRange(MainForm.GetFilteredSectionLines(ref lines, lines[i].Trim().TrimStart(new char[]{'['}).TrimEnd(new char[]{']'}), string.Empty));
				}
			}
		}
		
		lines.Clear();
		
		for (int i = 0; i < result.Count; i++)
		{
			lines.Add(result[i]);
		}
		
		result = null;
		seen = null;
	}

    /// <summary>
    /// Passes only when every character code is 255 or lower; the first higher code shows an error
    /// naming the whole text and returns false. An empty text returns true.
    /// </summary>
    bool IsAsciiCompatible(string text)
    {
        foreach (char ch in text.ToCharArray())
        {
            if (Convert.ToInt32(ch) > 255)
            {
                MessageBox.Show(this.Owner, textTable[925] + (StringLookup.btg(-1445439494)) + text + (StringLookup.btg(-1445233652)) + textTable[926], textTable[7], MessageBoxButtons.OK, MessageBoxIcon.Error);
                return false;
            }
        }
        
        return true;
    }
}

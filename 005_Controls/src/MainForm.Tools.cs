/*
 * Runs an external tool and an external or built-in cabinet compressor, and moves edited files
 * from stagingFolder into target folders either as plain files or as cabinets built with CabLib.
 * ApplyPendingFile picks the destination for a staged file and calls CompressToCabinet when a
 * packed copy is needed; CopyAndPackFile prepares renamed staging copies before packing.
 * LoadFileEntries reads a list file into fileEntries, pulls file names out of its lines and passes
 * them to RegisterFileName, which fills filesToRemove. DecideFileCopy uses GetFileVersions to
 * choose between a given file and one found in an extraction folder. Most methods share static
 * folder paths and collections, so they depend on those being set first.
 */
using System;
using System.Collections;
using System.Collections.Specialized;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Text;
using System.Threading;
using System.Windows.Forms;

using CabLib;

public sealed partial class MainForm : System.Windows.Forms.Form
{
    /// <summary>
    /// Starts toolPath in toolWorkingFolder with argument1 and argument2 placed between fixed
    /// strings. The caller is blocked until the tool exits, and the exit code is not read.
    /// </summary>
    public static void RunTool(string argument1, string argument2)
    {
        using (Process toolProcess = new Process())
        {
            toolProcess.StartInfo.FileName = toolPath;
            toolProcess.StartInfo.Arguments = StringLookup.Get(-1445415429) + argument1 + StringLookup.Get(-1445415448) + argument2 + StringLookup.Get(-1445330342);
            // UseShellExecute must be false for CreateNoWindow to take effect.
            toolProcess.StartInfo.UseShellExecute = false;
            toolProcess.StartInfo.WorkingDirectory = toolWorkingFolder;
            toolProcess.StartInfo.CreateNoWindow = true;
            toolProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;
            toolProcess.StartInfo.RedirectStandardOutput = false;
            toolProcess.Start();
            // WaitForExit blocks the calling thread; called from the UI thread, the form stops
            // responding until the tool ends.
            toolProcess.WaitForExit();
            toolProcess.Close();
        }
    }

    /// <summary>
    /// Same as RunTool, but the arguments are built in the order argument2, argument1, argument3,
    /// so callers must pass them in that order.
    /// </summary>
    public static void RunToolWithTarget(string argument1, string argument2, string argument3)
    {
        using (Process toolProcess = new Process())
        {
            toolProcess.StartInfo.FileName = toolPath;
            toolProcess.StartInfo.Arguments = StringLookup.Get(-1445415460) + argument2 + StringLookup.Get(-1445415485) + argument1 + StringLookup.Get(-1445415448) + argument3 + StringLookup.Get(-1445330342);
            toolProcess.StartInfo.WorkingDirectory = toolWorkingFolder;
            toolProcess.StartInfo.UseShellExecute = false;
            toolProcess.StartInfo.CreateNoWindow = true;
            toolProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;
            toolProcess.StartInfo.RedirectStandardOutput = false;
            toolProcess.Start();
            toolProcess.WaitForExit();
            toolProcess.Close();
        }
    }

    /// <summary>
    /// Returns true only when GetTokenElevation succeeds and reports elevation. A failed query or
    /// any exception gives false, so an unknown state counts as not elevated.
    /// </summary>
    public static bool IsProcessElevated()
    {
        try
        {
            bool elevated = false;
            if (GetTokenElevation(Process.GetCurrentProcess().Handle, out elevated))
            { return elevated; }
        }
        catch { }
        return false;
    }

    /// <summary>
    /// Optionally resets the working folders and rewrites a staged file, then lets the user pick a
    /// source file and loads it on a background thread.
    /// </summary>
    private void OnUpdateClick(object sender, EventArgs e)
    {
        // On Vista or later without elevation, the handler stops unless the user answers No to the
        // warning.
        if (IsVista && !IsProcessElevated())
        {
            if (MessageBox.Show(Owner, languageStrings[1589], languageStrings[32], MessageBoxButtons.YesNo, MessageBoxIcon.Hand) != DialogResult.No) { return; }
        }

        if (Directory.Exists(workingFolder + StringLookup.Get(-1445416396)))
        {
            DirectoryInfo dir = new DirectoryInfo(workingFolder + StringLookup.Get(-1445416396));
            // The reset prompt appears only when this subfolder exists and holds at least one
            // file; otherwise the handler goes straight to the file dialog.
            if (dir.GetFiles().Length > 0)
            {
                DialogResult back = DialogResult.No;

                back = MessageBox.Show(Owner, languageStrings[913], languageStrings[7], MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                if (back == DialogResult.Yes)
                {
                    DeleteDirectoryForce(workingFolder + StringLookup.Get(-1445416396));
                    DeleteDirectoryForce(workingFolder + StringLookup.Get(-1445416390));
                    // FileMode.Create truncates any existing file. Encoding.Default writes in the
                    // system's default code page.
                    StreamWriter exitsave = new StreamWriter(new FileStream(stagingFolder + StringLookup.Get(-1445416401), FileMode.Create), System.Text.Encoding.Default);
                    try
                    {
                        exitsave.WriteLine(StringLookup.Get(-1445416422));
                        exitsave.WriteLine(StringLookup.Get(-1445277592));
                        exitsave.WriteLine(StringLookup.Get(-1445416336));
                        exitsave.WriteLine(StringLookup.Get(-1445416361));
                        // winDir is the only variable part of the written content; every other
                        // line is fixed.
                        exitsave.WriteLine(StringLookup.Get(-1445416383) + winDir + StringLookup.Get(-1445416264));
                        exitsave.WriteLine(StringLookup.Get(-1445416280));
                        exitsave.WriteLine(StringLookup.Get(-1445416317));
                        exitsave.WriteLine();
                    }
                    finally
                    {
                        exitsave.Dispose();
                    }
                    DeleteFileIfExists(workingFolder + StringLookup.Get(-1445443500));
                    // Runs after the writer is disposed, so the staged file is complete and
                    // unlocked when ApplyPendingFile moves or packs it.
                    ApplyPendingFile(StringLookup.Get(-1445416212));

                    MessageBox.Show(Owner, languageStrings[79], languageStrings[17], MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
            }
        }

        OpenFileDialog theDialog = new OpenFileDialog();
        theDialog.Title = languageStrings[79];
        theDialog.Filter = languageStrings[480] + StringLookup.Get(-1445416226);
        DialogResult ady = theDialog.ShowDialog();
        if (ady == DialogResult.OK)
        {
            SetStatusCaption(languageStrings[450]);
            // The name is stored lowercased and its folder is kept separately; the loader thread
            // reads both fields.
            FileToOpen = Path.GetFileName(theDialog.FileName).ToLowerInvariant();
            PathOfFileToOpen = Path.GetDirectoryName(theDialog.FileName);

            // The loader is chosen by comparing the OS version with a fixed version string. Older
            // systems get LoadSourceLegacy.
            if (Environment.OSVersion.Version < new Version(StringLookup.Get(-1445416245)))
            {
                MainProcess = new Thread(LoadSourceLegacy);
            }
            else
            {
                MainProcess = new Thread(LoadSource);
            }
            // The thread is started but not joined, so the handler returns while loading
            // continues.
            MainProcess.Start();
        }
    }

    /// <summary>
    /// Takes a staged file from stagingFolder and places it in the first matching destination. The
    /// order is: plain file in the first subfolder, packed copy in the first, plain file in the
    /// second, packed copy in the second, and otherwise a new cabinet in workingFolder. A missing
    /// staged file only shows a message.
    /// </summary>
    public static void ApplyPendingFile(string filename)
    {
        string tmpFile = stagingFolder + Path.DirectorySeparatorChar + filename;
        if (!File.Exists(tmpFile))
        {
            MessageBox.Show(languageStrings[624] + StringLookup.Get(-1445446358) + filename);
            return;
        }
        // Both subfolders are paths under stagingFolder, not under workingFolder.
        string firstTarget = stagingFolder + StringLookup.Get(-1445439731) + filename;
        string secondTarget = stagingFolder + StringLookup.Get(-1445439713) + filename;
        // The packed name replaces the last character of filename with a fixed suffix. For
        // example, "abc.dll" becomes "abc.dl" followed by that suffix.
        string firstPacked = stagingFolder + StringLookup.Get(-1445439731) + filename.Remove(filename.Length - 1, 1) + StringLookup.Get(-1445446493);
        string secondPacked = stagingFolder + StringLookup.Get(-1445439713) + filename.Remove(filename.Length - 1, 1) + StringLookup.Get(-1445446493);

        // A plain copy already present wins over every packed form.
        if (File.Exists(firstTarget))
        {
            if (HasPackageExtension(filename))
            {
                // Names with a package extension are marked in FileList so later steps know they
                // changed.
                FileList.MarkModified(filename);
            }
            // The old file is deleted first because File.Move throws when the destination exists.
            DeleteFileIfExists(firstTarget);
            File.Move(tmpFile, firstTarget);
            return;
        }

        // The cabinet must hold a file with exactly this name, so "abc.dll" does not overwrite a
        // cabinet for "abc.dlx", whose packed name is the same.
        if (File.Exists(firstPacked) && GetCabinetFileName(firstPacked).Equals(filename, ComparisonType))
        {
            if (HasPackageExtension(filename))
            {
                FileList.MarkModified(filename);
            }
            DeleteFileIfExists(firstPacked);
            // Unlike the plain branches, the staged file is packed into the subfolder and then
            // deleted, not moved.
            CompressToCabinet(tmpFile, stagingFolder + StringLookup.Get(-1445455724));
            DeleteFileIfExists(tmpFile);
            return;
        }

        if (File.Exists(secondTarget))
        {
            if (HasPackageExtension(filename))
            {
                FileList.MarkModified(filename);
            }
            DeleteFileIfExists(secondTarget);
            File.Move(tmpFile, secondTarget);
            return;
        }

        if (File.Exists(secondPacked) && GetCabinetFileName(secondPacked).Equals(filename, ComparisonType))
        {
            if (HasPackageExtension(filename))
            {
                FileList.MarkModified(filename);
            }
            DeleteFileIfExists(secondPacked);
            CompressToCabinet(tmpFile, stagingFolder + StringLookup.Get(-1445315225));
            DeleteFileIfExists(tmpFile);
            return;
        }

        // Fallback: no destination matched, so any old packed copy in workingFolder is removed and
        // a fresh cabinet is written there.
        DeleteFileIfExists(workingFolder + filename.Remove(filename.Length - 1, 1) + StringLookup.Get(-1445446493));
        CompressToCabinet(tmpFile, workingFolder);
        DeleteFileIfExists(tmpFile);
    }

    /// <summary>
    /// True when the name ends with any of five fixed suffixes, compared using ComparisonType.
    /// </summary>
    private static bool HasPackageExtension(string filename)
    {
        return filename.EndsWith(StringLookup.Get(-1445234871), ComparisonType)
            || filename.EndsWith(StringLookup.Get(-1445234777), ComparisonType)
            || filename.EndsWith(StringLookup.Get(-1445416134), ComparisonType)
            || filename.EndsWith(StringLookup.Get(-1445416148), ComparisonType)
            || filename.EndsWith(StringLookup.Get(-1445297643), ComparisonType);
    }

    /// <summary>
    /// Packs one file into a cabinet inside the folder CabToSave, creating the folder if needed.
    /// Some files are copied instead of packed, and package files are first moved through
    /// stagingFolder.
    /// </summary>
    public static void CompressToCabinet(string FileToCabOrCompress, string CabToSave)
    {
        if (!Directory.Exists(CabToSave))
            Directory.CreateDirectory(CabToSave);
        string thepath = CabToSave;
        // Adds a trailing separator so the file names below can be appended directly.
        if (!thepath.EndsWith(Path.DirectorySeparatorChar.ToString())) CabToSave += Path.DirectorySeparatorChar;

        FileInfo file = new FileInfo(FileToCabOrCompress);
        // A source that already has the packed suffix, or an extension longer than four characters
        // including the dot (".html" is 5), is copied unchanged. Nothing is compressed in that
        // case.
        if (FileToCabOrCompress.EndsWith(StringLookup.Get(-1445446493)) || (file.Extension.Length > 4))
        {
            string From = CabToSave + file.Name;
            DeleteFileIfExists(From);
            File.Copy(FileToCabOrCompress, From, true);
            return;
        }

        bool anychimps = false;
        if (HasPackageExtension(FileToCabOrCompress))
        {
            // A package file is copied into stagingFolder unless it is already there. CopyTo
            // without overwrite throws if stagingFolder already holds a file of that name.
            if (!file.DirectoryName.Equals(stagingFolder, ComparisonType))
                file.CopyTo(stagingFolder + Path.DirectorySeparatorChar + file.Name);

            FileList.MarkModified(file.Name);

            // From here on the staging path is compressed and, at the end, deleted. When the
            // source already lived in stagingFolder, this deletes the source itself.
            FileToCabOrCompress = stagingFolder + Path.DirectorySeparatorChar + file.Name;
            anychimps = true;
        }
        // Any earlier packed copy is named by replacing the last character of the file name,
        // independent of the extension chosen below.
        DeleteFileIfExists(CabToSave + file.Name.Substring(0, file.Name.Length - 1) + StringLookup.Get(-1445446493));

        string nameNative = Path.GetFileName(FileToCabOrCompress);
        string extCustom = StringLookup.Get(-1445416169);

        // Names containing MulticharString get a cabinet extension built from their own.
        // Extensions of one to three characters keep all of them plus the suffix; longer ones keep
        // the first three. For example, ".dll" becomes ".dl" plus the suffix.
        if (nameNative.IndexOf(MulticharString) > -1)
        {
            extCustom = Path.GetExtension(nameNative);
            if (extCustom.Length == 1 || extCustom.Length == 2 || extCustom.Length == 3) extCustom += StringLookup.Get(-1445446493);
            else extCustom = extCustom.Substring(0, 3) + StringLookup.Get(-1445446493);
        }

        CabLib.Compress cabit;
        ArrayList clistica = new ArrayList();
        try
        {
            cabit = new CabLib.Compress();
            cabit.SwitchCompression(CabLib.Compress.eCompress.LZX);
            // Each list item is a pair of source path and the name stored inside the cabinet, here
            // the plain file name.
            clistica.Add(new string[] { FileToCabOrCompress, Path.GetFileName(FileToCabOrCompress) });
        }
        catch (Exception ex)
        {
            // If CabLib cannot be set up, the error is shown and nothing is packed.
            MessageBox.Show(ex.Message, StringLookup.Get(-1445455823), MessageBoxButtons.OK, MessageBoxIcon.Error);
            return;
        }

        if (!USE_EXTERNAL_COMPRESSION)
        {
            try
            {
                // The cabinet name is the upper-cased base name plus extCustom, written into
                // CabToSave with LZX compression.
                cabit.CompressFileList(clistica, CabToSave + (Path.GetFileNameWithoutExtension(FileToCabOrCompress) + extCustom).ToUpperInvariant(), true, true, 0);
            }
            catch (Exception e)
            {
                MessageBox.Show(e.Message, StringLookup.Get(-1445455823), MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
        else
        {
            using (Process compresslord = new Process())
            {
                compresslord.StartInfo.FileName = PathToCompress;
                compresslord.StartInfo.CreateNoWindow = true;
                compresslord.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;

                // With lzxFix set, files of 1024 bytes or more get the second argument form.
                // Smaller files, or any file when lzxFix is off, use the first.
                if (!lzxFix || file.Length < 1024)
                {
                    // The target folder is passed without its trailing backslash.
                    compresslord.StartInfo.Arguments = StringLookup.Get(-1445330342) + FileToCabOrCompress + StringLookup.Get(-1445416168) + CabToSave.TrimEnd('\\') + StringLookup.Get(-1445330342);
                }
                else
                {
                    compresslord.StartInfo.Arguments = StringLookup.Get(-1445416179) + FileToCabOrCompress + StringLookup.Get(-1445416168) + CabToSave.TrimEnd('\\') + StringLookup.Get(-1445330342);
                }

                compresslord.Start();
                compresslord.WaitForExit();
                compresslord.Close();
            }
        }
        // Removes only the staging path chosen above for package files, never a source outside
        // stagingFolder.
        if (anychimps)
        {
            DeleteFileIfExists(FileToCabOrCompress);
        }
    }

    /// <summary>
    /// Returns the base name with every MulticharChar removed, plus ext. For example, "aXb.c" with
    /// X as MulticharChar gives "ab" followed by ext.
    /// </summary>
    private static string BuildNameWithSuffix(string file, string ext)
    {
        return Path.GetFileNameWithoutExtension(file).Replace(MulticharChar.ToString(), String.Empty) + ext;
    }

    /// <summary>
    /// Packs sourceFile into targetFolder. Three suffixes and one further suffix first get a
    /// renamed or plain copy in stagingFolder, and that copy is packed and then deleted. Other
    /// files are packed straight from their source.
    /// </summary>
    public static void CopyAndPackFile(string sourceFile, string targetFolder)
    {
        FileInfo file = new FileInfo(sourceFile);
        bool anychimps = false;

        if (file.Name.EndsWith(StringLookup.Get(-1445234871), ComparisonType) || file.Name.EndsWith(StringLookup.Get(-1445234777), ComparisonType) || file.Name.EndsWith(StringLookup.Get(-1445416124), ComparisonType))
        {
            // One of the three suffixes also gets a new extension through BuildNameWithSuffix; the
            // other two keep their name.
            if (sourceFile.EndsWith(StringLookup.Get(-1445416124), ComparisonType))
            {
                sourceFile = stagingFolder + Path.DirectorySeparatorChar + BuildNameWithSuffix(file.Name, StringLookup.Get(-1445416012));
            }
            else
            {
                sourceFile = stagingFolder + Path.DirectorySeparatorChar + file.Name;
            }

            // CopyTo does not overwrite, so a leftover file of the same name in stagingFolder
            // makes this throw.
            file.CopyTo(sourceFile);
            file = new FileInfo(sourceFile);
            // Only the first group is marked in FileList; the renamed copy from the else branch is
            // not.
            FileList.MarkModified(file.Name);
            anychimps = true;
        }
        else if (sourceFile.EndsWith(StringLookup.Get(-1445321168), ComparisonType))
        {
            sourceFile = stagingFolder + Path.DirectorySeparatorChar + BuildNameWithSuffix(file.Name, StringLookup.Get(-1445416001));
            file.CopyTo(sourceFile);
            file = new FileInfo(sourceFile);
            anychimps = true;
        }

        CompressToCabinet(sourceFile, targetFolder);

        if (anychimps)
        {
            DeleteFileIfExists(sourceFile);
        }
    }

    /// <summary>
    /// Loads a list, removes duplicate sections, empties every line containing text, and saves the
    /// result under a different list name than the one read.
    /// </summary>
    public static void RemoveEntriesContaining(string text)
    {
        if (HasMatchingFile(StringLookup.Get(-1445416030)))
        {
            StringCollection lines = new StringCollection();
            ProcessList(StringLookup.Get(-1445416030), ref lines);
            RemoveDuplicateSections(ref lines);
            for (int i = 0; i < lines.Count; i++)
            {
                if (lines[i].IndexOf(text, ComparisonType) > -1)
                {
                    // Lines are emptied rather than removed so the loop index stays valid.
                    lines[i] = string.Empty;
                }
            }
            SaveList(StringLookup.Get(-1445416046), ref lines);
        }
    }

    /// <summary>
    /// Like RemoveEntriesContaining, but without removing duplicate sections, and the result is
    /// saved back under the same list name.
    /// </summary>
    public static void RemoveEntriesMatching(string text)
    {
        string listFile = StringLookup.Get(-1445416062);
        if (HasMatchingFile(listFile))
        {
            StringCollection lines = new StringCollection();
            ProcessList(listFile, ref lines);
            for (int i = 0; i < lines.Count; i++)
            {
                if (lines[i].IndexOf(text, ComparisonType) > -1)
                {
                    lines[i] = string.Empty;
                }
            }
            SaveList(listFile, ref lines);
        }
    }

    /// <summary>
    /// Adds a lowercased name to filesToRemove when it is in neither filesToRemove nor keptFiles
    /// and contains MulticharString. Duplicate calls therefore add a name only once.
    /// </summary>
    public static void RegisterFileName(string file)
    {
        file = file.ToLowerInvariant();
        if (!filesToRemove.Contains(file) && !keptFiles.Contains(file) && file.IndexOf(MulticharString) > -1)
        {
            // With skipSuffixedFiles set, names ending in one fixed suffix are never added.
            if (!skipSuffixedFiles || !file.EndsWith(StringLookup.Get(-1445239247), ComparisonType))
            {
                filesToRemove.Add(file);
            }
        }
    }

    /// <summary>
    /// Compares the signature of infoFilePath with four concatenated pairs. The first pair keeps
    /// the default title. Any of the other three hides infoPanel and adds a summary to the title.
    /// Any other value shows a message and ends the process at once with Environment.Exit(0).
    /// </summary>
    private void ShowStatusForState()
    {
        string signature = GetFileSignature(infoFilePath);
        if (signature == hashPart1 + hashPart2)
        {
            titleLabel.Text = defaultTitle;
            return;
        }
        if (signature == hashPart3 + hashPart4 || signature == hashPart5 + hashPart6 || signature == hashPart7 + hashPart8)
        {
            infoPanel.Hide();
            titleLabel.Text = programTitle + StringLookup.Get(-1445455086) + BuildStatusSummary() + StringLookup.Get(-1445455077);
            return;
        }
        MessageBox.Show(StringLookup.Get(-1445415949));
        Environment.Exit(0);
    }

    /// <summary>
    /// Reads infoFilePath into lines and returns the value stored under one fixed key.
    /// </summary>
    private string BuildStatusSummary()
    {
        StringCollection lines = new StringCollection();
        LoadTextLines(infoFilePath, ref lines, false, false);
        return ReadKeyValue(ref lines, StringLookup.Get(-1445415991));
    }

    /// <summary>
    /// Reads the list file named file plus a fixed suffix into fileEntries, collects file names
    /// from its lines, and registers each one through RegisterFileName. fileEntries is cleared
    /// first and is left empty when the method returns early.
    /// </summary>
    public static void LoadFileEntries(string file)
    {
        fileEntries.Clear();
        string fileVeritas = file + StringLookup.Get(-1445431575);
        // Lists already in filesToDeploy are skipped entirely, and no names are registered.
        if (filesToDeploy.Contains(fileVeritas))
        {
            return;
        }
        if (!keptFiles.Contains(fileVeritas))
        {
            for (int i = 0; i < pendingEntries.Count; ++i)
            {
                // Only the first matching pendingEntries line is emptied. On Vista a match without
                // the list name's first character also counts.
                if (pendingEntries[i].StartsWith(fileVeritas, ComparisonType) || IsVista && pendingEntries[i].StartsWith(fileVeritas.Substring(1), ComparisonType))
                {
                    pendingEntries[i] = String.Empty;
                    break;
                }
            }
        }
        if (!HasMatchingFile(fileVeritas))
        {
            return;
        }

        CopyFileWithFallback(fileVeritas);
        // The staging copy is decoded with the code page detected for it. The copy is deleted
        // after reading.
        TextReader filereader = new StreamReader(new FileStream(stagingFolder + Path.DirectorySeparatorChar + fileVeritas, FileMode.Open, FileAccess.Read), DetectCodePage(stagingFolder + Path.DirectorySeparatorChar + fileVeritas));
        string lire;
        try
        {
            while ((lire = filereader.ReadLine()) != null)
            {
                lire = lire.Trim();
                // Keeps trimmed, lowercased lines that contain MulticharString and do not start
                // with either of two fixed prefixes.
                if (!lire.StartsWith(StringLookup.Get(-1445237342)) && lire.IndexOf(MulticharString) != -1 && !lire.StartsWith(StringLookup.Get(-1445322295)))
                {
                    fileEntries.Add(lire.ToLowerInvariant());
                }
            }
        }
        finally
        {
            filereader.Dispose();
        }
        DeleteFileIfExists(stagingFolder + Path.DirectorySeparatorChar + fileVeritas);

        StringCollection restab = new StringCollection();
        // The list file itself is registered too, unless it is in keptFiles.
        if (!keptFiles.Contains(fileVeritas))
        {
            restab.Add(fileVeritas);
        }

        for (int i = 0; i < fileEntries.Count; ++i)
        {
            String atomicheart = fileEntries[i];
            // Lines with this prefix and marker contribute only the text after the marker. If a
            // separator follows, the part from the separator onward is kept, separator included.
            if (atomicheart.StartsWith(StringLookup.Get(-1445238476)) && atomicheart.IndexOf(StringLookup.Get(-1445416904)) > -1)
            {
                string target = atomicheart.Substring(atomicheart.IndexOf(StringLookup.Get(-1445416904)) + 1);
                if (target.IndexOf(separatorChar) > -1)
                {
                    target = target.Substring(target.IndexOf(separatorChar));
                }
                restab.Add(target.Trim());
                continue;
            }

            // Only the first matching prefix in this order applies. Each one drops either
            // everything up to the separator or a fixed number of leading characters.
            if (atomicheart.StartsWith(StringLookup.Get(-1445238405)) || atomicheart.StartsWith(StringLookup.Get(-1445258816)))
            {
                atomicheart = atomicheart.Substring(atomicheart.IndexOf(separatorChar) + 1);
            }
            else if (atomicheart.StartsWith(StringLookup.Get(-1445416928)))
            {
                atomicheart = atomicheart.Substring(4);
            }
            else if (atomicheart.StartsWith(StringLookup.Get(-1445447191)))
            {
                atomicheart = atomicheart.Substring(3);
            }
            else if (atomicheart.StartsWith(StringLookup.Get(-1445416917)))
            {
                atomicheart = atomicheart.Substring(4);
            }
            else if (atomicheart.StartsWith(StringLookup.Get(-1445460425)))
            {
                atomicheart = atomicheart.Substring(3);
            }
            else if (atomicheart.StartsWith(StringLookup.Get(-1445416930)))
            {
                atomicheart = atomicheart.Substring(4);
            }
            else if (atomicheart.StartsWith(StringLookup.Get(-1445416959)))
            {
                atomicheart = atomicheart.Substring(3);
            }
            else if (atomicheart.StartsWith(StringLookup.Get(-1445447441)))
            {
                atomicheart = atomicheart.Substring(2);
            }
            else if (atomicheart.StartsWith(StringLookup.Get(-1445416949)) && atomicheart.IndexOf(StringLookup.Get(-1445416857)) > -1)
            {
                atomicheart = atomicheart.Substring(atomicheart.IndexOf(Path.DirectorySeparatorChar) + 1);
            }
            // The entry is then cut at the first comment string, stopChar or quote string. A quote
            // is cut only when found at index 2 or later, so a quote at index 0 or 1 is left in
            // place.
            if (atomicheart.StartsWith(StringLookup.Get(-1445239204))) atomicheart = atomicheart.Substring(1);
            if (atomicheart.IndexOf(StringLookup.Get(-1445237342)) > -1) atomicheart = atomicheart.Substring(0, atomicheart.IndexOf(StringLookup.Get(-1445237342)));
            if (atomicheart.IndexOf(stopChar) > -1) atomicheart = atomicheart.Substring(0, atomicheart.IndexOf(stopChar));
            if (atomicheart.IndexOf(StringLookup.Get(-1445330342)) > 1) atomicheart = atomicheart.Substring(0, atomicheart.IndexOf(StringLookup.Get(-1445330342)));
            // Only bare names are kept: no directory separator, neither of two fixed strings, and
            // MulticharString present but not at the start.
            if (atomicheart.IndexOf(Path.DirectorySeparatorChar) == -1 && atomicheart.IndexOf(StringLookup.Get(-1445232834)) == -1 && atomicheart.IndexOf(StringLookup.Get(-1445258816)) == -1 && atomicheart.IndexOf(MulticharString) > 0)
            {
                if (atomicheart.IndexOf(separatorChar) > -1)
                {
                    // A name containing the separator is split on commas, and its first two parts
                    // are both registered.
                    String[] itnotearth = atomicheart.Split(new char[] { ',' });
                    restab.Add(itnotearth[0]);
                    restab.Add(itnotearth[1]);
                }
                else
                {
                    restab.Add(atomicheart.Trim());
                }
            }
        }

        // Except for one fixed list name, every entry containing a marker also registers its last
        // path segment, cut at the comment string, separator, stopChar or quote.
        if (!file.Equals(StringLookup.Get(-1445323715), ComparisonType))
        {
            foreach (string fu in fileEntries)
            {
                String atomicheart = fu;
                if (atomicheart.IndexOf(StringLookup.Get(-1445416853)) > -1)
                {
                    atomicheart = atomicheart.Substring(atomicheart.LastIndexOf(Path.DirectorySeparatorChar) + 1);
                    if (atomicheart.IndexOf(StringLookup.Get(-1445237342)) > -1) atomicheart = atomicheart.Substring(0, atomicheart.IndexOf(StringLookup.Get(-1445237342)));
                    if (atomicheart.IndexOf(separatorChar) > -1) atomicheart = atomicheart.Substring(0, atomicheart.IndexOf(separatorChar));
                    if (atomicheart.IndexOf(stopChar) > -1) atomicheart = atomicheart.Substring(0, atomicheart.IndexOf(stopChar));
                    if (atomicheart.IndexOf(StringLookup.Get(-1445330342)) > -1) atomicheart = atomicheart.Substring(0, atomicheart.IndexOf(StringLookup.Get(-1445330342)));
                    restab.Add(atomicheart.Trim());
                }
            }
        }

        for (int i = 0; i < restab.Count; i++)
        {
            RegisterFileName(restab[i]);
            // On Vista each name is registered a second time with a fixed prefix added.
            if (IsVista) RegisterFileName(StringLookup.Get(-1445322303) + restab[i]);
        }
        restab.Clear();
    }

    /// <summary>
    /// Writes a staged setup file: fixed header lines, one line with nameBox.Text, lines carried
    /// over from the existing section, then one numbered line per selected entry. It then applies
    /// that file and an embedded image, and merges entries and sections from several lists into
    /// primaryEntries and secondaryEntries.
    /// </summary>
    private void WriteSetupFiles()
    {
        // Numbering starts at 5 and counts copied lines too. For example, two copied lines and two
        // kept entries give the entries numbers 7 and 8; if any entry was excluded, an extra line
        // numbered 9 follows.
        int lineNumber = 5;
        StringCollection existingLines = new StringCollection();
        if (File.Exists(workingFolder + StringLookup.Get(-1445416891)))
        {
            ProcessList(StringLookup.Get(-1445442267), ref existingLines);
        }
        TextWriter writer = new StreamWriter(new FileStream(stagingFolder + StringLookup.Get(-1445416777), FileMode.Create), Encoding.Default);
        try
        {
            writer.WriteLine(StringLookup.Get(-1445416798));
            writer.WriteLine(StringLookup.Get(-1445416814));
            writer.WriteLine(StringLookup.Get(-1445416712));
            writer.WriteLine(StringLookup.Get(-1445416740) + nameBox.Text + StringLookup.Get(-1445416642));
            writer.WriteLine(StringLookup.Get(-1445416681));
            writer.WriteLine(StringLookup.Get(-1445416700));
            writer.WriteLine(StringLookup.Get(-1445416603));
            if (File.Exists(workingFolder + StringLookup.Get(-1445416891)))
            {
                bool inSection = false;
                // Lines after the first line starting with the marker are copied; the marker line
                // itself is not written.
                foreach (string line in GetSectionLines(ref existingLines, StringLookup.Get(-1445416598)))
                {
                    if (line.StartsWith(StringLookup.Get(-1445416603)))
                    {
                        inSection = true;
                    }
                    else if (inSection)
                    {
                        writer.WriteLine(line);
                        lineNumber++;
                    }
                }
            }
            foreach (string entry in selectedEntries)
            {
                if (!excludedEntries.Contains(entry))
                {
                    writer.WriteLine(StringLookup.Get(-1445416628) + lineNumber + StringLookup.Get(-1445416521) + entry);
                    lineNumber++;
                }
            }
            if (excludedEntries.Count > 0)
            {
                writer.WriteLine(StringLookup.Get(-1445416628) + lineNumber + StringLookup.Get(-1445416521) + languageStrings[375]);
            }
            writer.WriteLine(string.Empty);
        }
        finally
        {
            writer.Dispose();
        }
        // Called after the writer is disposed, so the file is complete before it is moved or
        // packed.
        ApplyPendingFile(StringLookup.Get(-1445416519));
        DeleteFileIfExists(workingFolder + StringLookup.Get(-1445416533));

        string imagePath = stagingFolder + StringLookup.Get(-1445416571);
        DeleteFileIfExists(imagePath);
        Assembly assembly = Assembly.GetExecutingAssembly();
        // The bitmap comes from an embedded resource of this assembly. It is saved into
        // stagingFolder and then placed by ApplyPendingFile.
        Bitmap image = new Bitmap(assembly.GetManifestResourceStream(StringLookup.Get(-1445416464)));
        image.Save(imagePath);
        image.Dispose();
        ApplyPendingFile(StringLookup.Get(-1445416471));
        MergeEntries(StringLookup.Get(-1445416485), ref primaryEntries);
        MergeEntries(StringLookup.Get(-1445413328), ref primaryEntries);
        MergeSection(StringLookup.Get(-1445416485), ref primaryEntries, StringLookup.Get(-1445417558));
        MergeSection(StringLookup.Get(-1445413328), ref primaryEntries, StringLookup.Get(-1445417558));
        MergeEntries(StringLookup.Get(-1445442267), ref secondaryEntries);
        MergeEntries(StringLookup.Get(-1445442281), ref secondaryEntries);
        MergeSection(StringLookup.Get(-1445413331), ref secondaryEntries, StringLookup.Get(-1445417535));
        MergeSection(StringLookup.Get(-1445413361), ref secondaryEntries, StringLookup.Get(-1445417535));
        existingLines = null;
    }

    /// <summary>
    /// Decides whether the file at path should be overwritten with a matching file from
    /// pthToExtract, and returns the outcome. The result is Failed when either location is missing
    /// or an error occurs, and each Failed result shows a message naming pathToCopy.
    /// </summary>
    private CopyDecision DecideFileCopy(string pathToCopy, string path, string pthToExtract)
    {
        CopyDecision action = CopyDecision.Failed;
        if (Directory.Exists(pthToExtract) && File.Exists(path))
        {
            FileInfo fileToMod = new FileInfo(path);
            try
            {
                string ext = Path.GetExtension(fileToMod.Name);
                string filename_noext = Path.GetFileNameWithoutExtension(fileToMod.Name);

                FileInfo fileToExtract = null;
                // Candidates are tried in order: the same name; the name plus the packed suffix;
                // the name with its last character replaced by the suffix; the name stored inside
                // the cabinet at path; the base name; the base name plus the first three extension
                // characters and the suffix. For "abc.dll" the last candidate is "abc.dl" plus the
                // suffix.
                if (File.Exists(pthToExtract + Path.DirectorySeparatorChar + fileToMod.Name))
                {
                    fileToExtract = new FileInfo(pthToExtract + Path.DirectorySeparatorChar + fileToMod.Name);
                }
                else if (File.Exists(pthToExtract + Path.DirectorySeparatorChar + fileToMod.Name + StringLookup.Get(-1445446493)))
                {
                    fileToExtract = new FileInfo(pthToExtract + Path.DirectorySeparatorChar + fileToMod.Name + StringLookup.Get(-1445446493));
                }
                else if (File.Exists(pthToExtract + Path.DirectorySeparatorChar + fileToMod.Name.Substring(0, fileToMod.Name.Length - 1) + StringLookup.Get(-1445446493)))
                {
                    fileToExtract = new FileInfo(pthToExtract + Path.DirectorySeparatorChar + fileToMod.Name.Substring(0, fileToMod.Name.Length - 1) + StringLookup.Get(-1445446493));
                }
                else if (File.Exists(pthToExtract + Path.DirectorySeparatorChar + GetCabinetFileName(fileToMod.FullName)))
                {
                    fileToExtract = new FileInfo(pthToExtract + Path.DirectorySeparatorChar + GetCabinetFileName(fileToMod.FullName));
                }
                else if (File.Exists(pthToExtract + Path.DirectorySeparatorChar + filename_noext))
                {
                    fileToExtract = new FileInfo(pthToExtract + Path.DirectorySeparatorChar + filename_noext);
                }
                else if (ext.Length > 2 && File.Exists(pthToExtract + Path.DirectorySeparatorChar + filename_noext + ext.Substring(0, 3) + StringLookup.Get(-1445446493)))
                {
                    fileToExtract = new FileInfo(pthToExtract + Path.DirectorySeparatorChar + filename_noext + ext.Substring(0, 3) + StringLookup.Get(-1445446493));
                }

                if (fileToExtract == null)
                {
                    action = CopyDecision.NotFound;
                }
                else
                {
                    SetStatusText(languageStrings[1587] + MulticharChar + fileToMod.Name);
                    // forceReplace skips the version check and always overwrites.
                    if (forceReplace)
                    {
                        action = CopyDecision.Replaced;
                        OverwriteOriginal(fileToMod, fileToExtract);
                    }
                    else
                    {
                        Version ni1, ni2;
                        Version vers1, vers2;

                        GetFileVersions(fileToExtract, out vers1, out vers2);
                        GetFileVersions(fileToMod, out ni1, out ni2);

                        // The file at path replaces the extracted one when its file or product
                        // version is higher, when both are NoneVersion, or when both versions are
                        // equal.
                        if (ni1 > vers1 || (ni2 > vers2) || ((ni1.ToString().Equals(NoneVersion) && ni2.ToString().Equals(NoneVersion)) || ni1.Equals(vers1) && ni2.Equals(vers2)))
                        {
                            action = CopyDecision.Replaced;
                            OverwriteOriginal(fileToMod, fileToExtract);
                        }
                        else
                        {
                            action = CopyDecision.OlderVersion;

                            DialogResult swords = DialogResult.Yes;
                            // With the warning off, swords stays Yes, so the older file is kept
                            // without asking.
                            if (ShowDateWarningOnExtract)
                            {
                                string realversdisplay2 = vers1 + StringLookup.Get(-1445232834) + vers2;
                                // Equal versions are shown once. If the file version is
                                // NoneVersion, only the product version is shown.
                                if (vers1 == vers2) realversdisplay2 = vers1.ToString();
                                else if (vers1.ToString().Equals(NoneVersion)) realversdisplay2 = vers2.ToString();

                                string realversdisplay = ni1 + StringLookup.Get(-1445232834) + ni2;
                                if (ni1 == ni2) realversdisplay = ni1.ToString();
                                else if (ni1.ToString().Equals(NoneVersion)) realversdisplay = ni2.ToString();

                                swords = MessageBox.Show(Owner, fileToExtract.Name + StringLookup.Get(-1445446358) + languageStrings[869]
                                    + StringLookup.Get(-1445233652) + languageStrings[870] + StringLookup.Get(-1445413271) + realversdisplay2
                                    + StringLookup.Get(-1445439494) + languageStrings[871] + StringLookup.Get(-1445413271) + realversdisplay
                                    + StringLookup.Get(-1445233652) + languageStrings[887]
                                    , languageStrings[868], MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                            }
                            // Answering No to the prompt overwrites anyway; any other answer keeps
                            // the file and sets olderFileUsed.
                            if (swords.Equals(DialogResult.No))
                            {
                                action = CopyDecision.Replaced;
                                OverwriteOriginal(fileToMod, fileToExtract);
                            }
                            else
                            {
                                olderFileUsed = true;
                            }
                        }
                    }
                }
            }
            catch (Exception x)
            {
                MessageBox.Show(Owner, x.Message, StringLookup.Get(-1445455823), MessageBoxButtons.OK, MessageBoxIcon.Hand);
                action = CopyDecision.Failed;
            }
        }
        if (action == CopyDecision.Failed)
        {
            MessageBox.Show(Owner, StringLookup.Get(-1445413295) + pathToCopy + StringLookup.Get(-1445455086)
                + Path.GetFileName(path) + StringLookup.Get(-1445455077), languageStrings[624], MessageBoxButtons.OK, MessageBoxIcon.Hand);
        }
        SetStatusText(string.Empty);
        return action;
    }

    /// <summary>
    /// Returns the file and product versions of a file. A packed file is first extracted into a
    /// temporary folder under stagingFolder, and its inner file is read; that folder is deleted at
    /// the end.
    /// </summary>
    private void GetFileVersions(FileInfo fileToCheck, out Version fileVersion, out Version productVersion)
    {
        string pathOfLl = stagingFolder + StringLookup.Get(-1445413104);
        string checkedFile = fileToCheck.FullName;
        if (fileToCheck.Name.EndsWith(StringLookup.Get(-1445446493)))
        {
            Directory.CreateDirectory(pathOfLl);
            ExtractCabinet(fileToCheck.FullName, pathOfLl);
            checkedFile = pathOfLl + Path.DirectorySeparatorChar + GetCabinetFileName(fileToCheck.FullName);
        }
        fileVersion = GetFileVersion(checkedFile);
        FileVersionInfo info = FileVersionInfo.GetVersionInfo(checkedFile);
        bool parsed = false;
        // The product version defaults to NoneVersion when no product version string exists or
        // none of its parts parses.
        productVersion = new Version(NoneVersion);
        if (info.ProductVersion != null)
        {
            // The string is lowercased and commas become dots; the loops below repeat Replace
            // until no occurrence of the fixed strings remains.
            string text = info.ProductVersion.ToLowerInvariant().Replace(',', '.').Replace(StringLookup.Get(-1445413115), StringLookup.Get(-1445243266));
            while (text.Contains(StringLookup.Get(-1445243275)))
            {
                text = text.Replace(StringLookup.Get(-1445243275), StringLookup.Get(-1445243266));
            }
            while (text.Contains(StringLookup.Get(-1445243290)))
            {
                text = text.Replace(StringLookup.Get(-1445243290), StringLookup.Get(-1445243266));
            }
            // The first space-separated part that parses as a Version wins. For example, with
            // parts "1.2.3" and "x", the result is 1.2.3.
            foreach (string part in text.Split(new char[] { ' ' }))
            {
                try
                {
                    productVersion = new Version(part);
                    parsed = true;
                }
                catch
                {
                }
                if (parsed)
                {
                    break;
                }
            }
            // A product version that could not be parsed only triggers a warning; the result stays
            // NoneVersion.
            if (!parsed)
            {
                MessageBox.Show(StringLookup.Get(-1445413111) + info.ProductVersion, StringLookup.Get(-1445412975), MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }
        DeleteDirectoryForce(pathOfLl);
    }
}

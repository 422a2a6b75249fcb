/*
 * Packs working folders under baseDir into cabinet archives in sourcesDir, unpacks them again on
 * request, and drives a disc burn, disc erase or image-file build through FileBurner. Compression
 * runs either in process through CabLib or, when oscdimgCab is set, through an external tool
 * started via cmdPromptPath with a directive file written into baseDir. In that external-tool
 * mode, CompressFolderToCab starts two reader threads that pass the tool's output lines to
 * ParseProgressLine for progress. StartBurn picks a boot image, asks the user according to
 * burnMethod, configures FileBurner and then erases, calls BurnDisc, hands off to RunExternalTool
 * on toolThread, or calls GenerateSmartReferences. AbortBurnProcesses and CancelBurn tear down the
 * shared process and thread fields. ExtractToTempFolder, CopyFileToTempFolder and
 * RecompressTempFolder must run in that order, because they share the moveSrc folder.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Text;
using System.Threading;
using System.Windows.Forms;

public sealed partial class MainForm : Form
{
    #region Private Helper Methods

    //Allow Write Attributes to any file.
    private void ClearReadOnlyAttributes()
    {
        // Walks baseDir and all its subfolders for files matching the lookup pattern and resets
        // each file's attributes to Normal. A file that cannot be changed is skipped, so one
        // locked file does not stop the rest of the walk.
        foreach (string fsPath in Directory.GetFiles(baseDir, StringLookup.Get(-1445455101), SearchOption.AllDirectories))
        {
            try
            {
                File.SetAttributes(fsPath, FileAttributes.Normal);
            }
            catch
            {
            }
        }
    }

    /// <summary>
    /// Each teardown step sits in its own try block, so a failure in one step still lets every
    /// later process kill and thread abort run. The medium is unlocked only when burnMethod is not
    /// 2; in BurnDisc, method 2 builds an image file without ever calling LockMedium.
    /// </summary>
    public void AbortBurnProcesses()
    {
        if (burnMethod != 2)
        {
            try
            {
                FileBurner.UnlockMedium();
            }
            catch
            { }
        }
        try
        {
            // AbortOperation is called only while FileBurner reports a nonzero state, so an idle
            // burner is left untouched.
            if (FileBurner.State() != 0)
            {
                FileBurner.AbortOperation();
            }
        }
        catch
        { }
        KillProcess(imageProcess);
        try
        {
            if (burnThread != null)
                burnThread.Abort();
        }
        catch
        { }
        // The tool and helper processes are killed before the reader threads are aborted, so the
        // readers lose their source first.
        KillProcess(toolProcess);
        KillProcess(helperProcess);
        try
        {
            if (errorReaderThread != null)
                errorReaderThread.Abort();
        }
        catch
        { }
        try
        {
            if (outputReaderThread != null)
                outputReaderThread.Abort();
        }
        catch
        { }
        try
        {
            if (toolThread != null)
                toolThread.Abort();
        }
        catch
        { }
        try
        {
            if (workerThread != null)
                workerThread.Abort();
        }
        catch
        { }
    }

    /// <summary>
    /// Shared by the abort path for every process field. A null process returns at once. Refresh
    /// discards cached state so HasExited reflects the current process. Any exception, such as
    /// HasExited on a Process object that was never started, is swallowed.
    /// </summary>
    private void KillProcess(Process proc)
    {
        if (proc == null) return;
        try
        {
            proc.Refresh();
            if (proc.StartInfo.FileName.Length > 0 && !proc.HasExited) //Checking for any filename and checking if it hasn't exited already.
                proc.Kill();
        }
        catch
        { }
    }

    /// <summary>
    /// Turns one line of tool output into a whole-number progress value stored in the progress
    /// field. It is called from both reader threads. A line that fails any test, or whose number
    /// does not parse, leaves progress unchanged, because Convert errors are swallowed.
    /// </summary>
    private void ParseProgressLine(string logNext)
    {
        string nextString = logNext;
        try
        {
            int next;
            if (nextString.IndexOf(Path.DirectorySeparatorChar) > -1)
            {
                // When the line contains a path, only the text after the last separator is kept
                // and trailing dots are trimmed, so the number is searched for after the path.
                nextString = logNext.Substring(logNext.LastIndexOf(Path.DirectorySeparatorChar) + 1).TrimEnd('.');
            }
            // Only lines that contain the marker, do not contain either of the two excluded
            // strings, and do not start with either of the two excluded prefixes count as progress
            // lines.
            if (nextString.IndexOf(StringLookup.Get(-1445258816)) > -1 && nextString.IndexOf(StringLookup.Get(-1445386556), ignoreCaseComparison) == -1 && nextString.IndexOf(StringLookup.Get(-1445386549), ignoreCaseComparison) == -1 && !nextString.StartsWith(StringLookup.Get(-1445386440), ignoreCaseComparison) && !nextString.StartsWith(StringLookup.Get(-1445386471), ignoreCaseComparison))
            {
                next = 0;
                // The cut keeps everything up to and including the first character of the marker.
                // For text that begins "42" with the marker at index 2, the cut is three
                // characters long. If no langSeparator is present, dropping the last character
                // leaves "42", which converts to 42.
                nextString = nextString.Substring(0, nextString.IndexOf(StringLookup.Get(-1445258816)) + 1);
                if (nextString.IndexOf(langSeparator) > -1)
                {
                    // When langSeparator occurs before the marker, the number is the trimmed text
                    // in front of that separator.
                    next = Convert.ToInt32(nextString.Substring(0, nextString.IndexOf(langSeparator)).Trim());
                }
                else
                {
                    next = Convert.ToInt32(nextString.Substring(0, nextString.Length - 1));
                }
                // The bar is updated only when the new value is larger, and it is given the
                // previously stored value. Afterwards, progress is overwritten even when the new
                // value is lower. Example: progress 10 and next 25 set the bar to 10 and store 25.
                if (next > progress)
                {
                    if (GUIEnabled)
                    {
                        progressPanel.setProgressBar(progress);
                        // This runs on a reader thread, so clearing the panel text goes through
                        // Invoke whenever the control reports that marshalling is needed.
                        if (progressPanel.InvokeRequired)
                        {
                            progressPanel.Invoke(new SetTextDelegate(SetControlText), new object[] { progressPanel, string.Empty });
                        }
                        else
                        {
                            progressPanel.Text = string.Empty;
                        }
                    }
                    else
                    {
                        compressProgressPanel.setProgressBar(progress);
                    }
                }
                progress = next;
            }
        }
        catch
        {
        }
    }

    /// <summary>
    /// Thread body for the redirected standard output of the Process passed as data. It reads line
    /// by line until ReadLine returns null at end of stream. Any exception, including a cast
    /// failure or a closed stream, ends the loop silently.
    /// </summary>
    private void ReadStandardOutput(object data)
    {
        try
        {
            Process proc = (Process)data;
            string stringOut = proc.StandardOutput.ReadLine();
            while (stringOut != null)
            {
                ParseProgressLine(stringOut);
                stringOut = proc.StandardOutput.ReadLine();
            }
        }
        catch
        {
        }
    }

    /// <summary>
    /// Mirror of ReadStandardOutput for standard error. Draining both streams on separate threads
    /// keeps either pipe from filling up and stalling the child process while the other stream is
    /// being read.
    /// </summary>
    private void ReadStandardError(object data)
    {
        try
        {
            Process proc = (Process)data;
            string stringError = proc.StandardError.ReadLine();
            while (stringError != null)
            {
                ParseProgressLine(stringError);
                stringError = proc.StandardError.ReadLine();
            }
        }
        catch
        {
        }
    }

    /// <summary>
    /// Works on the folder baseDir + separator + errorFolder + suffix. For names outside the seven
    /// recognised folder names, it deletes same-named copies of the folder's files from seven
    /// locations under baseDir and stops. For a recognised name, each file is either removed from
    /// the folder or refreshed from sourcesDir. Nothing happens if the folder does not exist.
    /// </summary>
    public void PrepareFolderFiles(string errorFolder)
    {
        string fileFolder = baseDir + Path.DirectorySeparatorChar + errorFolder + StringLookup.Get(-1445406791);
        if (Directory.Exists(fileFolder))
        {
            DirectoryInfo di = new DirectoryInfo(fileFolder);
            FileInfo[] diarr = di.GetFiles();
            if (!errorFolder.Equals(StringLookup.Get(-1445415919), ignoreCaseComparison) && !errorFolder.Equals(StringLookup.Get(-1445414972), ignoreCaseComparison) && !errorFolder.Equals(StringLookup.Get(-1445414919), ignoreCaseComparison) && !errorFolder.Equals(StringLookup.Get(-1445415010), ignoreCaseComparison) && !errorFolder.Equals(StringLookup.Get(-1445386377), ignoreCaseComparison) && !errorFolder.Equals(StringLookup.Get(-1445386375), ignoreCaseComparison) && !errorFolder.Equals(StringLookup.Get(-1445386386), ignoreCaseComparison))
            {
                // For each file name in the folder, every one of the seven baseDir locations is
                // cleared; a missing file is simply skipped by DeleteFileIfExists.
                for (int i = 0; i < diarr.Length; i++)
                {
                    DeleteFileIfExists(baseDir + StringLookup.Get(-1445419215) + diarr[i].Name);
                    DeleteFileIfExists(baseDir + StringLookup.Get(-1445419323) + diarr[i].Name);
                    DeleteFileIfExists(baseDir + StringLookup.Get(-1445419229) + diarr[i].Name);
                    DeleteFileIfExists(baseDir + StringLookup.Get(-1445419246) + diarr[i].Name);
                    DeleteFileIfExists(baseDir + StringLookup.Get(-1445419263) + diarr[i].Name);
                    DeleteFileIfExists(baseDir + StringLookup.Get(-1445419152) + diarr[i].Name);
                    DeleteFileIfExists(baseDir + StringLookup.Get(-1445419161) + diarr[i].Name);
                }
                return;
            }
            // The five removeFolder paths are the candidate locations that a file may also occupy.
            // They are built once per file so the long condition below can test them.
            for (int i = 0; i < diarr.Length; i++)
            {
                string lowCaseName = diarr[i].FullName.ToLowerInvariant();
                string removeFolder = baseDir + StringLookup.Get(-1445419229) + diarr[i].Name;
                string removeFolderG = baseDir + StringLookup.Get(-1445419246) + diarr[i].Name;
                string removeFolderS = baseDir + StringLookup.Get(-1445419263) + diarr[i].Name;
                string removeFolderH = baseDir + StringLookup.Get(-1445419152) + diarr[i].Name;
                string removeFolderO = baseDir + StringLookup.Get(-1445419161) + diarr[i].Name;
                // The seven recognised names form a ranked chain, and each name tests only the
                // locations from its own rank onward. The first name also tests one extra location
                // plus all five paths. The next tests the five. Each following name drops one more
                // path, and the last tests only removeFolderO. If any tested location holds the
                // file, the folder's copy is deleted.
                if (errorFolder.Equals(StringLookup.Get(-1445386386), ignoreCaseComparison) && (File.Exists(baseDir + StringLookup.Get(-1445386403) + diarr[i].Name) || File.Exists(removeFolder) || File.Exists(removeFolderG) || File.Exists(removeFolderS) || File.Exists(removeFolderH) || File.Exists(removeFolderO)) || (errorFolder.Equals(StringLookup.Get(-1445386375), ignoreCaseComparison) && (File.Exists(removeFolder) || File.Exists(removeFolderG) || File.Exists(removeFolderS) || File.Exists(removeFolderH) || File.Exists(removeFolderO)) || (errorFolder.Equals(StringLookup.Get(-1445415919), ignoreCaseComparison) && (File.Exists(removeFolderG) || File.Exists(removeFolderS) || File.Exists(removeFolderH) || File.Exists(removeFolderO)) || (errorFolder.Equals(StringLookup.Get(-1445414972), ignoreCaseComparison) && (File.Exists(removeFolderS) || File.Exists(removeFolderH) || File.Exists(removeFolderO)) || (errorFolder.Equals(StringLookup.Get(-1445414919), ignoreCaseComparison) && (File.Exists(removeFolderH) || File.Exists(removeFolderO)) || errorFolder.Equals(StringLookup.Get(-1445415010), ignoreCaseComparison) && File.Exists(removeFolderO))))))
                {
                    // Deletes through the lowercased full path, which names the same file on a
                    // case-insensitive file system.
                    DeleteFileIfExists(lowCaseName);
                }
                else if (File.Exists(sourcesDir + diarr[i].Name) || File.Exists(sourcesDir + diarr[i].Name.Substring(0, diarr[i].Name.Length - 1) + StringLookup.Get(-1445446493)) || File.Exists(sourcesDir + diarr[i].Name + StringLookup.Get(-1445446493)))
                {
                    CopyFileWithFallback(diarr[i].Name);
                    // The copied file is expected in baseDir; only if it is found there is it
                    // moved into the folder. The old copy is deleted first, because File.Move
                    // fails when the destination exists.
                    if (File.Exists(baseDir + Path.DirectorySeparatorChar + diarr[i].Name))
                    {
                        DeleteFileIfExists(fileFolder + Path.DirectorySeparatorChar + diarr[i].Name);
                        File.Move(baseDir + Path.DirectorySeparatorChar + diarr[i].Name, fileFolder + Path.DirectorySeparatorChar + diarr[i].Name);
                    }
                }
            }
        }
    }

    /// <summary>
    /// Builds the archive sourcesDir + errorFolder + suffix from the folder baseDir + separator +
    /// errorFolder + suffix, then deletes the folder. An existing archive is removed first, so a
    /// failed run leaves no stale archive behind.
    /// </summary>
    public void CompressFolderToCab(string errorFolder)
    {
        CabLib.Compress compressLib = new CabLib.Compress();
        compressLib.SwitchCompression(CabLib.Compress.eCompress.LZX_21);
        CabLib.Compress.delUpdateStatus updateHandler;
        string fileFolder = baseDir + Path.DirectorySeparatorChar + errorFolder + StringLookup.Get(-1445406791);
        if (Directory.Exists(fileFolder))
        {
            DeleteFileIfExists(sourcesDir + errorFolder + StringLookup.Get(-1445386420));
            // An empty folder produces no archive. Instead, the archive path and a second related
            // path are registered in both removal lists, the second file is deleted, and the
            // folder is removed.
            if (Directory.GetFiles(fileFolder).Length == 0)
            {
                AddToList(sourcesDir + errorFolder + StringLookup.Get(-1445386420), ref removalFileListIn);
                AddToList(StringLookup.Get(-1445419835) + sourcesDir + errorFolder + StringLookup.Get(-1445386420), ref removalFileListOut);
                // The second path is registered only when its lowercased, prefixed form is not
                // already in removalFileListOut. This keeps repeated calls for the same folder
                // from adding it twice.
                if (!removalFileListOut.Contains((StringLookup.Get(-1445419835) + errorFolder + StringLookup.Get(-1445400679)).ToLowerInvariant()))
                {
                    AddToList(errorFolder + StringLookup.Get(-1445400679), ref removalFileListIn);
                    AddToList(StringLookup.Get(-1445419835) + errorFolder + StringLookup.Get(-1445400679), ref removalFileListOut);
                    DeleteFileIfExists(sourcesDir + errorFolder + StringLookup.Get(-1445400679));
                }
                DeleteDirectoryForce(fileFolder);
                return;
            }
            // In-process path: totalFiles is counted before OnCabProgress is attached and
            // CompressFolder starts, so the progress handler sees the final count from the first
            // callback.
            if (!oscdimgCab)
            {
                totalFiles = CountDirectoryFiles(new DirectoryInfo(fileFolder));
                updateHandler = new CabLib.Compress.delUpdateStatus(this.OnCabProgress);
                compressLib.evUpdateStatus += updateHandler;
                compressLib.CompressFolder(fileFolder, sourcesDir + errorFolder + StringLookup.Get(-1445386420), null, true, true, 0);
            }
            else
            {
                string[] fileNames = Directory.GetFiles(fileFolder);
                // The directive file is written in the system default ANSI encoding. It holds
                // fixed header lines (two extra lines when isInUBack is set), the archive name,
                // cabOutputDir as the output folder, two more fixed lines, and then every file
                // path wrapped in the same delimiter string on both sides.
                using (TextWriter lcf = new StreamWriter(new FileStream(baseDir + StringLookup.Get(-1445386313), FileMode.Create), Encoding.Default))
                {
                    if (isInUBack)
                    {
                        lcf.WriteLine(StringLookup.Get(-1445386335));
                        lcf.WriteLine(StringLookup.Get(-1445386368));
                    }
                    lcf.WriteLine(StringLookup.Get(-1445386272));
                    lcf.WriteLine(StringLookup.Get(-1445386274));
                    lcf.WriteLine(StringLookup.Get(-1445387211) + errorFolder + StringLookup.Get(-1445386420));
                    lcf.WriteLine(StringLookup.Get(-1445387243) + cabOutputDir);
                    lcf.WriteLine(StringLookup.Get(-1445387256));
                    lcf.WriteLine(StringLookup.Get(-1445387155));
                    for (int i = 0; i < fileNames.Length; ++i)
                    {
                        lcf.WriteLine(StringLookup.Get(-1445330342) + fileNames[i] + StringLookup.Get(-1445330342));
                    }
                }
                // UseShellExecute must be false for the redirections to take effect. Both output
                // streams are redirected so the reader threads can parse progress from them.
                toolProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;
                toolProcess.StartInfo.RedirectStandardOutput = true;
                toolProcess.StartInfo.RedirectStandardError = true;
                toolProcess.StartInfo.RedirectStandardInput = true;
                toolProcess.StartInfo.CreateNoWindow = true;
                toolProcess.StartInfo.UseShellExecute = false;
                toolProcess.StartInfo.FileName = cmdPromptPath;
                toolProcess.StartInfo.WorkingDirectory = baseDir;
                toolProcess.StartInfo.Arguments = StringLookup.Get(-1445387084) + baseDir + StringLookup.Get(-1445387073);
                toolProcess.Start();
                // The reader threads start only after Start, because the redirected streams exist
                // only once the process is running. WaitForExit then blocks this thread until the
                // tool ends.
                errorReaderThread = new Thread(new ParameterizedThreadStart(this.ReadStandardError));
                errorReaderThread.Start(toolProcess);
                outputReaderThread = new Thread(new ParameterizedThreadStart(this.ReadStandardOutput));
                outputReaderThread.Start(toolProcess);
                toolProcess.WaitForExit();
                toolProcess.Close();
                // Removes the directive file and three other files that the tool run leaves in
                // baseDir.
                DeleteFileIfExists(baseDir + StringLookup.Get(-1445387094));
                DeleteFileIfExists(baseDir + StringLookup.Get(-1445387109));
                DeleteFileIfExists(baseDir + StringLookup.Get(-1445386313));
                DeleteFileIfExists(baseDir + StringLookup.Get(-1445387020));
            }
            // The folder is deleted after both compression paths, so from here on the archive is
            // the only copy of its contents.
            DeleteDirectoryForce(fileFolder);
        }
    }

    /// <summary>
    /// General form of CompressFolderToCab: packs inPath into outCab and then deletes inPath. A
    /// missing inPath does nothing. Unlike CompressFolderToCab, an empty folder still goes through
    /// compression, and the external-tool path here does not redirect output.
    /// </summary>
    public void CompressDirectory(string inPath, string outCab)
    {
        if (Directory.Exists(inPath))
        {
            DeleteFileIfExists(outCab);
            CabLib.Compress cl;
            CabLib.Compress.delUpdateStatus DU;
            if (!oscdimgCab)
            {
                try
                {
                    cl = new CabLib.Compress();
                    cl.SwitchCompression(CabLib.Compress.eCompress.LZX_21);
                    totalFiles = CountDirectoryFiles(new DirectoryInfo(inPath));
                    DU = new CabLib.Compress.delUpdateStatus(this.OnCabProgress);
                    // The progress panel is enabled only for the duration of CompressFolder,
                    // through Invoke, so the call works from a worker thread. The panel's handle
                    // must already exist for Invoke to succeed.
                    compressProgressPanel.Invoke(new SetEnabledDelegate(this.SetProgressPanelEnabled), new object[] { compressProgressPanel, true });
                    cl.evUpdateStatus += DU;
                    cl.CompressFolder(inPath, outCab, null, true, true, 0);
                    compressProgressPanel.Invoke(new SetEnabledDelegate(this.SetProgressPanelEnabled), new object[] { compressProgressPanel, false });
                }
                catch (Exception ex)
                {
                    MessageBox.Show(this.Owner, ex.Message, StringLookup.Get(-1445455823), MessageBoxButtons.OK, MessageBoxIcon.Error);
                    DeleteFileIfExists(outCab);
                    return;
                }
            }
            else
            {
                DirectoryInfo di = new DirectoryInfo(inPath);
                FileInfo[] folders = di.GetFiles();
                string[] fileNames = new string[folders.Length];
                // File paths are lowercased before they go into the directive file. The archive
                // name and output folder come from outCab itself, not from cabOutputDir.
                for (int i = 0; i < folders.Length; ++i)
                {
                    string nextString = folders[i].FullName.ToLowerInvariant();
                    fileNames[i] = nextString;
                }
                using (TextWriter lcf = new StreamWriter(new FileStream(baseDir + StringLookup.Get(-1445386313), FileMode.Create), Encoding.Default))
                {
                    if (isInUBack)
                    {
                        lcf.WriteLine(StringLookup.Get(-1445386335));
                        lcf.WriteLine(StringLookup.Get(-1445386368));
                    }
                    lcf.WriteLine(StringLookup.Get(-1445386272));
                    lcf.WriteLine(StringLookup.Get(-1445386274));
                    lcf.WriteLine(StringLookup.Get(-1445387211) + Path.GetFileName(outCab));
                    lcf.WriteLine(StringLookup.Get(-1445387243) + Path.GetDirectoryName(outCab) + Path.DirectorySeparatorChar);
                    lcf.WriteLine(StringLookup.Get(-1445387256));
                    lcf.WriteLine(StringLookup.Get(-1445387155));
                    for (int i = 0; i < fileNames.Length; ++i)
                    {
                        lcf.WriteLine(StringLookup.Get(-1445330342) + fileNames[i] + StringLookup.Get(-1445330342));
                    }
                }
                toolProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;
                toolProcess.StartInfo.CreateNoWindow = true;
                toolProcess.StartInfo.UseShellExecute = false;
                toolProcess.StartInfo.FileName = cmdPromptPath;
                toolProcess.StartInfo.WorkingDirectory = baseDir;
                toolProcess.StartInfo.Arguments = StringLookup.Get(-1445387084) + baseDir + StringLookup.Get(-1445387073);
                toolProcess.Start();
                toolProcess.WaitForExit();
                toolProcess.Close();
                DeleteFileIfExists(baseDir + StringLookup.Get(-1445387094));
                DeleteFileIfExists(baseDir + StringLookup.Get(-1445387109));
                DeleteFileIfExists(baseDir + StringLookup.Get(-1445386313));
                DeleteFileIfExists(baseDir + StringLookup.Get(-1445387020));
            }
            DeleteDirectoryForce(inPath);
        }
    }

    /// <summary>
    /// Read-only files cannot be deleted, so attributes are reset first. Only the delete itself is
    /// guarded; an error from SetAttributes reaches the caller. A missing path does nothing.
    /// </summary>
    public static void DeleteFileIfExists(string path)
    {
        if (File.Exists(path))
        {
            File.SetAttributes(path, FileAttributes.Normal);
            try
            {
                File.Delete(path);
            }
            catch
            {
            }
        }
    }

    public void ExtractToTempFolder(string inFolder)
    {
        // moveSrc is set before the guards, so later calls to CopyFileToTempFolder and
        // RecompressTempFolder point at this folder even when no extraction happens.
        moveSrc = baseDir + StringLookup.Get(-1445414750);
        // Extraction is skipped when the archive is missing or when the temporary folder already
        // exists, so a folder left by an earlier cycle is reused rather than extracted again.
        if (!File.Exists(sourcesDir + inFolder) || Directory.Exists(moveSrc))
            return;
        DeleteDirectoryForce(baseDir + StringLookup.Get(-1445414750));
        Directory.CreateDirectory(moveSrc);
        ExtractCab(sourcesDir + inFolder, moveSrc);
    }

    public void CopyFileToTempFolder(string sourceFileName, string sourceFileNamePair, FileInfo idFile)
    {
        // Acts only after ExtractToTempFolder has created moveSrc and only when the paired archive
        // exists. The actual copy decision is left to DecideFileCopy.
        if (!File.Exists(sourcesDir + sourceFileNamePair) || !Directory.Exists(moveSrc))
            return;
        DecideFileCopy(sourceFileName, idFile.FullName, moveSrc);
    }

    /// <summary>
    /// Ends the extract, copy, recompress cycle. Once the archive exists again the temporary
    /// folder is deleted, so the next ExtractToTempFolder starts fresh.
    /// </summary>
    public void RecompressTempFolder(string inFolder)
    {
        if (!File.Exists(sourcesDir + inFolder) || !Directory.Exists(moveSrc))
            return;
        CompressDirectory(moveSrc, sourcesDir + inFolder);
        // CompressDirectory deletes moveSrc itself on success. When CabLib fails, it deletes the
        // archive and returns, so this check fails and the folder is left in place.
        if (File.Exists(sourcesDir + inFolder))
            DeleteDirectoryForce(moveSrc);
    }

    /// <summary>
    /// Rebuilds baseDir + separator + folderName + suffix from the archive folderName plus a
    /// different suffix in sourcesDir. Archives that are missing or that IsFileSkipped reports are
    /// ignored entirely.
    /// </summary>
    public void RestoreFolder(string folderName, bool silent)
    {
        string cabName = folderName + StringLookup.Get(-1445404407);
        string folder = baseDir + Path.DirectorySeparatorChar + folderName + StringLookup.Get(-1445406791);
        if (File.Exists(sourcesDir + cabName))
        {
            if (IsFileSkipped(sourcesDir + cabName))
                return;
            // The name is recorded before extraction, and any existing folder is wiped, so the
            // folder holds exactly the archive's contents.
            restoredFolders.Add(folderName);
            DeleteDirectoryForce(folder);
            Directory.CreateDirectory(folder);
            ExtractCab(sourcesDir + cabName, folder);
            // Each restored folder advances the image progress bar by one, matching the maximum
            // counted in ConfigureImageEntries.
            if (!silent)
                imageProgressPanel.setProgressBar(imageProgressPanel.getProgressBar() + 1);
        }
    }

    public void ConfigureImageEntries(bool silent)
    {
        // When not silent, the bar maximum is counted from the seven known archives present in
        // sourcesDir. The first check sets the maximum to 1 outright. If that archive is missing,
        // the maximum keeps whatever value it had before and the others add to it.
        if (!silent)
        {
            imageProgressPanel.setProgressBar(0);
            if (File.Exists(sourcesDir + StringLookup.Get(-1445387035)))
                imageProgressPanel.setProgressMaximum(1);
            if (File.Exists(sourcesDir + StringLookup.Get(-1445406768)))
                imageProgressPanel.setProgressMaximum(imageProgressPanel.getProgressMaximum() + 1);
            if (File.Exists(sourcesDir + StringLookup.Get(-1445387050)))
                imageProgressPanel.setProgressMaximum(imageProgressPanel.getProgressMaximum() + 1);
            if (File.Exists(sourcesDir + StringLookup.Get(-1445387068)))
                imageProgressPanel.setProgressMaximum(imageProgressPanel.getProgressMaximum() + 1);
            if (File.Exists(sourcesDir + StringLookup.Get(-1445387062)))
                imageProgressPanel.setProgressMaximum(imageProgressPanel.getProgressMaximum() + 1);
            if (File.Exists(sourcesDir + StringLookup.Get(-1445386952)))
                imageProgressPanel.setProgressMaximum(imageProgressPanel.getProgressMaximum() + 1);
            if (File.Exists(sourcesDir + StringLookup.Get(-1445386962)))
                imageProgressPanel.setProgressMaximum(imageProgressPanel.getProgressMaximum() + 1);
        }
        SetStatusText(elems[867]);
        extraPackages.Clear();
        // Each line of the layout section that contains keySeparator contributes the trimmed text
        // after it. Values that name none of the seven known archives and exist in sourcesDir
        // become extra packages, stored without extension. Each one adds one to the maximum, even
        // when silent.
        foreach (string line in GetSectionLines(ref layoutLines, StringLookup.Get(-1445386980)))
        {
            int separatorIndex = line.IndexOf(keySeparator);
            if (separatorIndex > -1)
            {
                string value = line.Substring(line.IndexOf(keySeparator) + 1).Trim();
                if (!value.Equals(StringLookup.Get(-1445387035), ignoreCaseComparison) && !value.Equals(StringLookup.Get(-1445406768), ignoreCaseComparison) && !value.Equals(StringLookup.Get(-1445387050), ignoreCaseComparison) && !value.Equals(StringLookup.Get(-1445387068), ignoreCaseComparison) && !value.Equals(StringLookup.Get(-1445387062), ignoreCaseComparison) && !value.Equals(StringLookup.Get(-1445386952), ignoreCaseComparison) && !value.Equals(StringLookup.Get(-1445386962), ignoreCaseComparison) && File.Exists(sourcesDir + value))
                {
                    extraPackages.Add(Path.GetFileNameWithoutExtension(value));
                    imageProgressPanel.setProgressMaximum(imageProgressPanel.getProgressMaximum() + 1);
                }
            }
        }
        RestoreFolder(StringLookup.Get(-1445401371), silent);
        RestoreFolder(StringLookup.Get(-1445407237), silent);
        // skipSuperseded needs both the flag in optionSettings and the ticked checkbox.
        bool skipSuperseded = IsFlaggedProperty(optionSettings, elems[1486]) && optionCheckBox.Checked;
        // Four chained steps follow. In each, if a later archive exists, an earlier archive and a
        // companion file are deleted instead of restoring the earlier folder. The archive tested
        // in one step is the one deleted by the next step. Example: with the first two tested
        // archives present, step one deletes its earlier archive and step two deletes the first
        // tested archive.
        if (skipSuperseded && File.Exists(sourcesDir + StringLookup.Get(-1445387068)))
        {
            DeleteFileIfExists(sourcesDir + StringLookup.Get(-1445387050));
            DeleteFileIfExists(sourcesDir + StringLookup.Get(-1445387001));
        }
        else
        {
            RestoreFolder(StringLookup.Get(-1445413759), silent);
        }
        if (skipSuperseded && File.Exists(sourcesDir + StringLookup.Get(-1445387062)))
        {
            DeleteFileIfExists(sourcesDir + StringLookup.Get(-1445387068));
            DeleteFileIfExists(sourcesDir + StringLookup.Get(-1445386891));
        }
        else
        {
            RestoreFolder(StringLookup.Get(-1445413749), silent);
        }
        if (skipSuperseded && File.Exists(sourcesDir + StringLookup.Get(-1445386952)))
        {
            DeleteFileIfExists(sourcesDir + StringLookup.Get(-1445387062));
            DeleteFileIfExists(sourcesDir + StringLookup.Get(-1445386885));
        }
        else
        {
            RestoreFolder(StringLookup.Get(-1445413635), silent);
        }
        if (skipSuperseded && File.Exists(sourcesDir + StringLookup.Get(-1445386903)))
        {
            DeleteFileIfExists(sourcesDir + StringLookup.Get(-1445386952));
            DeleteFileIfExists(sourcesDir + StringLookup.Get(-1445386913));
        }
        else
        {
            RestoreFolder(StringLookup.Get(-1445413657), silent);
        }
        // One more fixed folder is restored, then every extra package found in the layout section,
        // in list order.
        RestoreFolder(StringLookup.Get(-1445257653), silent);
        foreach (string package in extraPackages)
        {
            RestoreFolder(package, silent);
        }
        SetStatusText(string.Empty);
    }
    #endregion

    #region Burn Methods

    /// <summary>
    /// p_0 is a size in megabytes. Free space is FreeBlocksOnDisc scaled by 0.002, so 350,000 free
    /// blocks give 700.0. Sizes above 705 are refused outright when DiscIs returns less than 4.
    /// Example: size 650 with 700 free returns true without asking.
    /// </summary>
    private bool CheckDiscCapacity(double p_0, string pMsgAdd)
    {
        double pDiscFree = this.FileBurner.FreeBlocksOnDisc() * 0.002;
        if (p_0 > 705.0 && this.FileBurner.DiscIs() < 4)
        {
            MessageBox.Show(this.Owner, StringLookup.Get(-1445386931) + p_0.ToString(StringLookup.Get(-1445455066)) + StringLookup.Get(-1445386838), StringLookup.Get(-1445455823),
                MessageBoxButtons.OK, MessageBoxIcon.Hand);
            return false;
        }
        // When the disc lacks room, the user may accept an erase. Yes sets eraseBeforeBurn and
        // returns true, and StartBurn then erases instead of burning.
        if (pDiscFree < p_0)
        {
            DialogResult lcResult = MessageBox.Show(this.Owner, elems[1594]
                + textSeparator + elems[1595] + pMsgAdd, elems[1579],
                MessageBoxButtons.YesNo, MessageBoxIcon.Question);
            if (lcResult == DialogResult.Yes)
            {
                eraseBeforeBurn = true;
                return true;
            }
            return false;
        }
        return true;
    }

    /// <summary>
    /// Used when the burn button is pressed while it shows the cancel text. The medium is unlocked
    /// except for burnMethod 2, the operation is aborted and the UI is marked as cancelling.
    /// </summary>
    private void CancelBurn()
    {
        if (burnMethod != 2)
        {
            try
            {
                FileBurner.UnlockMedium();
            }
            catch { }
        }
        FileBurner.AbortOperation();
        this.elapsedTimer.Stop();
        statusLabel.Text = elems[1544];
        burnButton.Enabled = false;
        cancelJob = true;

        try
        {
            // When selectedMode differs from elems[549] and burnMethod is 0 or 2, toolProcess is
            // killed and polled every 100 ms until it has exited. The output image is deleted
            // afterwards whenever the mode differs, for any burnMethod. cancelJob stays true until
            // this method finishes.
            if (!selectedMode.Equals(elems[549]))
            {
                if (burnMethod == 0 || burnMethod == 2)
                {
                    toolProcess.Kill();
                    while (!toolProcess.HasExited)
                    {
                        Thread.Sleep(100);
                    }
                }
            }
        }
        catch
        { }
        if (!selectedMode.Equals(elems[549]))
            DeleteFileIfExists(burnImageFilename);

        cancelJob = false;
    }

    /// <summary>
    /// The burn button doubles as the cancel button: once StartBurn has set its text to elems[34],
    /// the next click calls CancelBurn instead.
    /// </summary>
    private void StartBurn(object sender, EventArgs e)
    {
        this.observer.UserDetected = true;
        if (burnButton.Text.Equals(elems[34]))
        {
            CancelBurn();
            return;
        }
        bootImageExtracted = false;
        string taskName = string.Empty;
        string next = StringLookup.Get(-1445386872);
        string bootImageDir = baseDir + StringLookup.Get(-1445232955) + next;
        string bootImageDirAlt = dataDir + StringLookup.Get(-1445232955) + next;
        // The boot image is chosen in this order: actualUpdateFile when set and present, then the
        // dataDir path, then the baseDir path. If none exists, taskName stays empty.
        if (actualUpdateFile.Length > 0 && File.Exists(actualUpdateFile))
        {
            taskName = actualUpdateFile;
        }
        else if (File.Exists(bootImageDirAlt))
        {
            taskName = bootImageDirAlt;
        }
        else if (File.Exists(bootImageDir))
        {
            taskName = bootImageDir;
        }
        if (File.Exists(taskName))
        {
            TextBinder.SetHint(bootFileControl, StringLookup.Get(-1445386753) + taskName);
        }

        DialogResult dr = DialogResult.None;
        SaveFileDialog sf = new SaveFileDialog();
        openImageDialog = new OpenFileDialog();
        eraseBeforeBurn = false;
        // Per burnMethod: 0 asks for confirmation and checks capacity against isoImageInMB. 1 lets
        // the user pick an image and checks its size, so 734,003,200 bytes count as 700.0 MB. 2
        // asks for an output file with an overwrite prompt. 3 asks to confirm with the disc label.
        switch (burnMethod)
        {
            case 0:
                dr = MessageBox.Show(this.Owner, elems[1605], elems[1578], MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                if (dr == DialogResult.Yes)
                {
                    string emptyCDDVDName = FileBurner.ReadVolumeLabelOfDisc(0);
                    // The label suffix is added only when the disc reports a non-empty volume
                    // label, so a blank disc gives an empty addition to the message.
                    if (emptyCDDVDName.Length > 0)
                    {
                        emptyCDDVDName = StringLookup.Get(-1445233652) + elems[524] + StringLookup.Get(-1445321141) + emptyCDDVDName;
                    }
                    // A refusal from CheckDiscCapacity returns before any control is changed, so
                    // the form stays ready for another attempt.
                    if (!this.CheckDiscCapacity(isoImageInMB, emptyCDDVDName))
                    {
                        return;
                    }
                }
                break;
            case 1:
                openImageDialog.Filter = elems[481] + StringLookup.Get(-1445386771);
                openImageDialog.Title = elems[1604];
                openImageDialog.RestoreDirectory = true;
                dr = openImageDialog.ShowDialog();
                if (dr == DialogResult.OK)
                {
                    string emptyCDDVDName = FileBurner.ReadVolumeLabelOfDisc(0);
                    if (emptyCDDVDName.Length > 0)
                    {
                        emptyCDDVDName = StringLookup.Get(-1445233652) + elems[524] + StringLookup.Get(-1445321141) + emptyCDDVDName;
                    }
                    FileInfo f = new FileInfo(openImageDialog.FileName);
                    if (!this.CheckDiscCapacity(f.Length / 1024d / 1024d, emptyCDDVDName))
                    {
                        return;
                    }
                }
                break;
            case 2:
                sf.Filter = elems[481] + StringLookup.Get(-1445386771);
                sf.Title = elems[80];
                sf.FileName = StringLookup.Get(-1445386790);
                sf.OverwritePrompt = true;
                dr = sf.ShowDialog();
                break;
            case 3:
                string emptyCDDVDName2 = FileBurner.ReadVolumeLabelOfDisc(0);
                if (emptyCDDVDName2.Length > 0)
                {
                    emptyCDDVDName2 = StringLookup.Get(-1445233652) + elems[524] + StringLookup.Get(-1445321141) + emptyCDDVDName2;
                }
                dr = MessageBox.Show(this.Owner, elems[1595] + emptyCDDVDName2, elems[1579], MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                break;
        }
        // Any answer other than OK or Yes, including No in case 0, ends StartBurn here.
        if (dr == DialogResult.OK || dr == DialogResult.Yes)
        {
            // With no boot image on disk, the embedded resource is copied in 8 KB chunks to a file
            // in the folder named by the environment variable. A zero-length result is deleted.
            // Otherwise bootImageExtracted is set and extractedBootImage keeps the path.
            if (!File.Exists(taskName))
            {
                Assembly assembly = Assembly.GetExecutingAssembly();
                string resourceName = StringLookup.Get(-1445387724);
                taskName = extractedBootImage = Environment.GetEnvironmentVariable(StringLookup.Get(-1445454996)) + StringLookup.Get(-1445387731);
                File.Delete(taskName);
                using (Stream input = assembly.GetManifestResourceStream(resourceName))
                {
                    byte[] buffer = new byte[8 * 1024];
                    using (FileStream output = File.Create(taskName))
                    {
                        int n;
                        while ((n = input.Read(buffer, 0, buffer.Length)) > 0)
                        {
                            output.Write(buffer, 0, n);
                        }
                    }
                    if (new FileInfo(taskName).Length == 0) File.Delete(taskName);
                    else bootImageExtracted = true;
                }
            }
            // If there is still no non-empty boot image, the error lists every path that was
            // searched and StartBurn returns without switching the UI to busy.
            if (!File.Exists(taskName) || new FileInfo(taskName).Length == 0)
            {
                string exMsg = elems[1535] + StringLookup.Get(-1445459719) + bootImageDirAlt + StringLookup.Get(-1445459719) + bootImageDir;
                if (actualUpdateFile.Length > 0)
                {
                    exMsg = exMsg + StringLookup.Get(-1445459719) + actualUpdateFile;
                }
                MessageBox.Show(this.Owner, exMsg, elems[624], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                return;
            }
            // The previous keep-awake value is saved before display and system sleep are blocked
            // for the run.
            previousKeepAwake = observer.KeepSystemAwake;
            observer.KeepDisplayOn = true;
            observer.KeepSystemAwake = true;
            observer.ApplyState();
            burnButton.Text = elems[34];
            progressPanel.setProgressBar(0);
            progressPanel.Show();
            burnOptionsGroup.Enabled = imageOptionsGroup.Enabled = deviceOptionsGroup.Enabled = false;
            burnInfoLabel.Hide();
            statusLabel.Text = elems[1547];
            if (burnMethod == 2)
            {
                // Free space is compared in whole megabytes (bytes / 1,048,576). A shortfall only
                // warns; the build still continues.
                GetDiskFreeSpace(Path.GetPathRoot(sf.FileName), out freeBytesAvailable, out totalBytes, out totalFreeBytes);
                if (freeBytesAvailable / 1048576ul < isoImageInMB)
                    MessageBox.Show(this.Owner, elems[440].Replace(StringLookup.Get(-1445418718), isoImageInMB.ToString()), elems[7], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                burnImageFilename = sf.FileName;
                // The required extension is appended when the chosen name lacks it, so the
                // existence check below tests the file that will actually be written.
                if (!burnImageFilename.EndsWith(StringLookup.Get(-1445387745), ignoreCaseComparison))
                {
                    burnImageFilename += StringLookup.Get(-1445387745);
                }
                if (File.Exists(burnImageFilename))
                {
                    DeleteFileIfExists(burnImageFilename);
                }
                // If the old file could not be removed, the UI is restored and the elapsed label
                // cleared, through Invoke when needed, before returning.
                if (File.Exists(burnImageFilename))
                {
                    MessageBox.Show(this.Owner, burnImageFilename + textSeparator + elems[1606], elems[624], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    RestoreControls();
                    if (elapsedLabel.InvokeRequired)
                    {
                        elapsedLabel.Invoke(new SetLabelTextHandler(this.SetLabelText),
                            new object[] { elapsedLabel, string.Empty });
                        return;
                    }
                    elapsedLabel.Text = string.Empty;
                    return;
                }
            }
            burnButton.Enabled = false;
            elapsedTimer.Start();
            Application.DoEvents();
            // Clears any earlier job before setting the boot image, the file-system options and
            // sorting. For methods 0 and 2, baseDir and two subfolders are added to the sort list
            // with the flags shown.
            this.FileBurner.ClearAll();
            this.FileBurner.BootImage(taskName);
            this.FileBurner.UDFBridge = false;
            this.FileBurner.JolietFS = true;
            this.FileBurner.EnableSorting();
            if (burnMethod == 0 || burnMethod == 2)
            {
                AddFolderToSortList(baseDir, false, false);
                AddFolderToSortList(baseDir + StringLookup.Get(-1445455724), true, false);
                AddFolderToSortList(baseDir + StringLookup.Get(-1445315225), true, false);
            }
            // Image builds in any mode other than elems[549] go to RunExternalTool on toolThread.
            // The button is re-enabled so the user can cancel, and CancelBurn then kills
            // toolProcess.
            if (!selectedMode.Equals(elems[549]) && burnMethod == 2)
            {
                burnButton.Enabled = true;
                toolThread = new Thread(new ParameterizedThreadStart(this.RunExternalTool));
                toolThread.Start(taskName);
                return;
            }
            // Only methods 0 and 1 write to a disc, so only they set a speed. Index 0 passes 0.
            // Otherwise, the number is cut from the item text between the first lookup string and
            // the last textSeparator. A missing textSeparator makes Substring throw.
            if (burnMethod == 0 || burnMethod == 1)
            {
                if (speedSelect.SelectedIndex == 0)
                {
                    FileBurner.DeviceSpeed(0, 0);
                }
                else
                {
                    string createSpeed = speedSelect.SelectedItem.ToString();
                    createSpeed = createSpeed.Substring(createSpeed.IndexOf(StringLookup.Get(-1445243302)) + 1);
                    createSpeed = createSpeed.Substring(0, createSpeed.LastIndexOf(textSeparator));
                    FileBurner.DeviceSpeed(0, Convert.ToInt32(createSpeed));
                }
            }
            // The volume label is uppercased. TestWrite is read through IsChecked for method 0
            // only. Two optional folders get their own directories on the disc before the contents
            // of baseDir are inserted.
            if (burnMethod == 0 || burnMethod == 2)
            {
                FileBurner.VolumeID = txtVolumeLabel.Text.ToUpperInvariant();
                if (burnMethod == 0)
                {
                    FileBurner.TestWrite = IsChecked(ref testWriteCheckBox);
                }
                if (Directory.Exists(baseDir + StringLookup.Get(-1445387774)))
                {
                    FileBurner.CreateDir(StringLookup.Get(-1445232955), StringLookup.Get(-1445387657));
                    FileBurner.InsertDir(StringLookup.Get(-1445387774), baseDir + StringLookup.Get(-1445387774), StringLookup.Get(-1445455101), false, false);
                }
                if (Directory.Exists(baseDir + StringLookup.Get(-1445387653)))
                {
                    FileBurner.CreateDir(StringLookup.Get(-1445232955), StringLookup.Get(-1445387665));
                    FileBurner.InsertDir(StringLookup.Get(-1445387653), baseDir + StringLookup.Get(-1445387653), StringLookup.Get(-1445455101), false, false);
                }
                FileBurner.InsertDir(StringLookup.Get(-1445232955), baseDir, StringLookup.Get(-1445455101), true, false);
            }
            // After starting an erase, StartBurn returns; nothing in this method starts the burn
            // afterwards. A disc that cannot be erased restores the controls.
            if (eraseBeforeBurn)
            {
                if (FileBurner.Erasable())
                {
                    FileBurner.LockMedium();
                    FileBurner.EraseDisc(quickEraseCheckBox.Checked);
                    return;
                }
                MessageBox.Show(elems[1557]);
                RestoreControls();
                return;
            }
            // Methods 1 and 3 start at once through BurnDisc. Methods 0 and 2 end with
            // GenerateSmartReferences, and BurnDisc is not called for them here.
            if (burnMethod == 1 || burnMethod == 3)
            {
                BurnDisc();
                return;
            }
            FileBurner.GenerateSmartReferences();
        }
    }

    /// <summary>
    /// Reads a checkbox from any thread. Off the UI thread it re-invokes itself through Invoke, and
    /// the UI thread then returns the Checked value.
    /// </summary>
    private bool IsChecked(ref CheckBox controlName)
    {
        if (controlName.InvokeRequired)
            return (bool)controlName.Invoke(new GetCheckedDelegate(this.IsChecked), new object[] { controlName });
        return controlName.Checked;
    }

    /// <summary>
    /// Starts the FileBurner operation for the current burnMethod. Method 1 needs openImageDialog
    /// as set by StartBurn. Method 2 writes burnImageFilename and does not lock the medium. Method
    /// 3 erases only erasable discs, reading the quick-erase box through IsChecked. Other values do
    /// nothing.
    /// </summary>
    private void BurnDisc()
    {
        switch (burnMethod)
        {
            case 0:
                FileBurner.LockMedium();
                FileBurner.Prepare();
                FileBurner.Burn();
                break;
            case 1:
                FileBurner.LockMedium();
                FileBurner.BurnISOImage(openImageDialog.FileName);
                break;
            case 2:
                FileBurner.Prepare();
                FileBurner.BuildISOImage(burnImageFilename);
                break;
            case 3:
                if (FileBurner.Erasable())
                {
                    FileBurner.LockMedium();
                    FileBurner.EraseDisc(IsChecked(ref quickEraseCheckBox));
                }
                else
                {
                    MessageBox.Show(elems[1557]);
                    RestoreControls();
                }
                break;
            default:
                break;
        }
    }
    #endregion
}

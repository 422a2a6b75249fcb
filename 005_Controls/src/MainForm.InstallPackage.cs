/*
 * Extracts a package by running its executable into a temporary folder, then decides how to
 * integrate what came out and carries that out against sourceFolder and the form's shared state.
 * InstallPackage wraps ExtractAndIntegrate. Whatever that returns, InstallPackage removes the
 * temporary folder, then optionally adds a list entry and advances the progress panel.
 * ExtractAndIntegrate sorts the extracted content by marker files: some packages go whole to
 * ProcessOtherPackage or IntegrateSubPackage. The rest have a description file chosen, parsed into
 * infLines, checked against sourceVersion and sourceLanguageCode, and their files rearranged,
 * registered and copied. Along the way it writes fields such as platformName, packagePlatform,
 * packageTitle, packageApplied, sourceIsPristine, setupLines and the excluded-file lists, and it
 * calls InstallPackage again for packages nested inside the extracted one.
 */
using System;
using System.Collections.Specialized;
using System.IO;
using System.Windows.Forms;
using System.Diagnostics;
using System.Drawing.Drawing2D;

public sealed partial class MainForm : Form {
    /// <summary>
    /// Returns ExtractAndIntegrate's result. package[0] is the name shown in progress text and
    /// messages, and package[1] is the executable that is run; nested calls pass an empty name, so
    /// no progress text is set for them. A listIndex of -1 skips the list entry, and countProgress
    /// false leaves the progress count alone; every nested call passes false, so nested installs
    /// never add to the count.
    /// </summary>
    private bool InstallPackage(string[] package, int listIndex, string tempFolder, bool countProgress) {
        bool success = ExtractAndIntegrate(package, listIndex, tempFolder);
        // The temporary folder is removed even when integration failed, so the next package starts
        // without leftovers; ExtractAndIntegrate also clears it first, because the folder's
        // existence is its only sign that extraction worked.
        DeleteDirectoryForce(tempFolder);
        // This does not depend on the result, so a package whose extraction failed still gets its
        // list entry whenever listIndex is zero or more.
        if (listIndex > -1) { AddListEntry(package[0], listIndex); }
        if (countProgress) {
            // The count advances even when integration failed, so the panel tracks packages
            // processed rather than packages integrated.
            progressPanel.SetProgress(progressPanel.GetProgress() + 1);
        }
        return success;
    }

    /// <summary>
    /// Returns false only when extraction left no temporary folder or when CopyPackageFiles or
    /// CopyTreeFiltered report failure. Every other return yields true, including skipped packages,
    /// user refusals, limit warnings and hand-offs to ProcessOtherPackage or IntegrateSubPackage.
    /// The flow is: extract, classify by marker files, pick updateInf and sourceDir, parse
    /// updateInf into infLines, check limits, rearrange files, vet each file, substitute disk
    /// names, register sections and entries, copy, then install nested packages.
    /// </summary>
    private bool ExtractAndIntegrate(string[] package, int listIndex, string tempFolder) {
        bool success = true;
        // platformFolder starts as platformName, so the platformInf path built further down uses
        // the platform name; FindPlatformSubfolder replaces it only after that path is built.
        string platformFolder = platformName;
        // Clearing first matters because the check after the extractor finishes treats an existing
        // folder as success; a folder left from an earlier package would hide a failed extraction.
        DeleteDirectoryForce(tempFolder);
        // Invoke runs SetProgressText on the thread that owns progressPanel and waits for it to
        // finish; nested packages carry an empty name and leave the text unchanged.
        if (package[0].Length > 0) { progressPanel.Invoke(new SetTextDelegate(SetProgressText), progressPanel, package[0]); }
        // package[1] is passed by ref, so ShouldSkipPackage can change the executable path used
        // for the rest of this call; when it returns true nothing is extracted and the method
        // returns true.
        if (!ShouldSkipPackage(ref package[1])) {
            Process process = new Process();
            process.StartInfo.WorkingDirectory = workingFolder;
            // UseShellExecute must be false for CreateNoWindow to take effect. The extractor runs
            // in workingFolder, and the temporary folder is placed between two looked-up argument
            // parts.
            process.StartInfo.UseShellExecute = false;
            process.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;
            process.StartInfo.CreateNoWindow = true;
            process.StartInfo.Arguments = StringLookup.Get(-1445425750) + tempFolder + StringLookup.Get(-1445330342);
            process.StartInfo.FileName = package[1];
            process.Start();
            // WaitForExit without a timeout blocks this call until the extractor ends. The exit
            // code is not read; only the folder check below decides whether extraction worked.
            process.WaitForExit();
            process.Close();
            string[] messageParts;
            // A missing folder means the extractor produced nothing. The error message names the
            // executable, success becomes false, and the method falls through to return it, while
            // InstallPackage still deletes, lists and counts.
            if (!Directory.Exists(tempFolder)) { // Extraction failed
                messageParts = new string[5] { package[1], StringLookup.Get(-1445446358), languageStrings[1246], StringLookup.Get(-1445233652), languageStrings[406] };
                MessageBox.Show(Owner, string.Concat(messageParts), languageStrings[624], MessageBoxButtons.OK, MessageBoxIcon.Error);
                success = false;
            } else if (File.Exists(tempFolder + StringLookup.Get(-1445425768)) || File.Exists(tempFolder + StringLookup.Get(-1445425677)) || File.Exists(tempFolder + StringLookup.Get(-1445425711))
                || File.Exists(tempFolder + StringLookup.Get(-1445426636)) || File.Exists(tempFolder + StringLookup.Get(-1445426670)) || File.Exists(tempFolder + StringLookup.Get(-1445426571))
                || File.Exists(tempFolder + StringLookup.Get(-1445426584)) || File.Exists(tempFolder + StringLookup.Get(-1445426621)) || File.Exists(tempFolder + StringLookup.Get(-1445426522))
                || File.Exists(tempFolder + StringLookup.Get(-1445426535)) || File.Exists(tempFolder + StringLookup.Get(-1445426436)) || File.Exists(tempFolder + StringLookup.Get(-1445426473))
                || File.Exists(tempFolder + StringLookup.Get(-1445426486)) || File.Exists(tempFolder + StringLookup.Get(-1445426387)) || File.Exists(tempFolder + StringLookup.Get(-1445426432))
                || File.Exists(tempFolder + StringLookup.Get(-1445426309)) || File.Exists(tempFolder + StringLookup.Get(-1445426338)) || Directory.Exists(tempFolder + StringLookup.Get(-1445426254))
                || Directory.Exists(tempFolder + StringLookup.Get(-1445426267)) || Directory.Exists(tempFolder + StringLookup.Get(-1445426263)) || Directory.Exists(tempFolder + StringLookup.Get(-1445426275))
                || Directory.Exists(tempFolder + StringLookup.Get(-1445426302))) {
                // Any one of seventeen files or five folders in the extracted root marks a package
                // that this method does not integrate itself; it goes whole to ProcessOtherPackage
                // with its executable path, display name and temporary folder.
                ProcessOtherPackage(package[1], package[0], tempFolder);
            } else if (File.Exists(tempFolder + StringLookup.Get(-1445426191)) || File.Exists(tempFolder + StringLookup.Get(-1445426220))) {
                // Hands over the original executable in package[1], not the extracted folder, so
                // IntegrateSubPackage works from the package itself with a looked-up argument and
                // true.
                IntegrateSubPackage(package[1], StringLookup.Get(-1445426225), true);
            } else { // Cleanup
                // Plain packages first lose one folder and six files from the extracted root, so
                // these cannot appear among the files examined further down; DeleteFileIfExists
                // lets absent ones pass.
                DeleteDirectoryForce(tempFolder + StringLookup.Get(-1445427143));
                DeleteFileIfExists(tempFolder + StringLookup.Get(-1445427153));
                DeleteFileIfExists(tempFolder + StringLookup.Get(-1445427173));
                DeleteFileIfExists(tempFolder + StringLookup.Get(-1445427084));
                DeleteFileIfExists(tempFolder + StringLookup.Get(-1445427104));
                DeleteFileIfExists(tempFolder + StringLookup.Get(-1445427108));
                DeleteFileIfExists(tempFolder + StringLookup.Get(-1445427126));
                // The second file is removed only when the first also exists, so a package
                // carrying just one of them keeps it.
                if (File.Exists(tempFolder + StringLookup.Get(-1445427028)) && File.Exists(tempFolder + StringLookup.Get(-1445427065))) {
                    DeleteFileIfExists(tempFolder + StringLookup.Get(-1445427065));
                }
                // Without this marker file, three more files are deleted. The same marker is
                // tested again later to decide whether six files are expanded and a section entry
                // ending in sectionSuffix is added.
                if (!File.Exists(tempFolder + StringLookup.Get(-1445426957))) {
                    DeleteFileIfExists(tempFolder + StringLookup.Get(-1445426986));
                    DeleteFileIfExists(tempFolder + StringLookup.Get(-1445427006));
                    DeleteFileIfExists(tempFolder + StringLookup.Get(-1445426893));
                }
                // Built from platformFolder while it still equals platformName; the same prefix
                // and suffix frame the path that is built when the platform is switched below.
                string platformInf = tempFolder + StringLookup.Get(-1445426897) + platformFolder + StringLookup.Get(-1445426939);
                string infCandidate1 = tempFolder + StringLookup.Get(-1445426933);
                string infCandidate2 = tempFolder + StringLookup.Get(-1445426838);
                string infCandidate3 = tempFolder + StringLookup.Get(-1445426865);
                string infCandidate4 = tempFolder + StringLookup.Get(-1445426770);
                string infCandidate5 = tempFolder + StringLookup.Get(-1445426813);
                string infCandidate6 = tempFolder + StringLookup.Get(-1445426713);
                string infCandidate7 = tempFolder + StringLookup.Get(-1445426745);
                string infCandidate8 = tempFolder + StringLookup.Get(-1445423579);
                // updateInf defaults to this path. Each case below may replace it, and the last
                // case only runs when this default does not exist.
                string updateInf = tempFolder + StringLookup.Get(-1445413804);
                string infCandidate9 = tempFolder + StringLookup.Get(-1445423611);
                string infCandidate10 = tempFolder + StringLookup.Get(-1445423513);
                // sourceDir is where the package's files are read from; it starts at the extracted
                // root, and the cases below may move it to a subfolder.
                DirectoryInfo sourceDir = new DirectoryInfo(tempFolder);
                platformFolder = FindPlatformSubfolder(sourceDir, platformName.ToLowerInvariant());
                // The cases form one else-if chain, so only the first match applies. Here, when
                // one looked-up subfolder is absent and the folder chosen by FindPlatformSubfolder
                // exists, files are read from that platform folder and updateInf keeps its
                // default.
                if (!Directory.Exists(sourceDir.FullName + StringLookup.Get(-1445413829)) &&
                    Directory.Exists(sourceDir.FullName + Path.DirectorySeparatorChar + platformFolder))
                { // check subfolders
                    sourceDir = new DirectoryInfo(sourceDir.FullName + Path.DirectorySeparatorChar + platformFolder);
                } else if (File.Exists(platformInf)) {
                    // A platform-specific file becomes updateInf, and the matching platform
                    // subfolder, if present, becomes sourceDir and is passed to
                    // PrepareAlternateFolder.
                    updateInf = platformInf;
                    string platformSubfolder = Path.Combine(tempFolder, platformName + StringLookup.Get(-1445423551));
                    if (Directory.Exists(platformSubfolder)) {
                        sourceDir = new DirectoryInfo(platformSubfolder);
                        PrepareAlternateFolder(platformSubfolder);
                    }
                } else if (platformName == StringLookup.Get(-1445414989) && File.Exists(tempFolder + StringLookup.Get(-1445423541))) {
                    // Assigns the platformName field as well as the local, so the change is not
                    // confined to this call. updateInf is then rebuilt with the new name, without
                    // checking that the file exists.
                    platformName = platformFolder = StringLookup.Get(-1445415919);
                    updateInf = tempFolder + StringLookup.Get(-1445426897) + platformFolder + StringLookup.Get(-1445426939);
                    string switchedSubfolder = Path.Combine(tempFolder, platformName + StringLookup.Get(-1445423551));
                    if (Directory.Exists(switchedSubfolder)) {
                        sourceDir = new DirectoryInfo(switchedSubfolder);
                        PrepareAlternateFolder(sourceDir.FullName);
                    }
                } else if (File.Exists(tempFolder + StringLookup.Get(-1445423445))
                    && (platformName == StringLookup.Get(-1445415919) && !File.Exists(tempFolder + StringLookup.Get(-1445423541))
                        || platformName == StringLookup.Get(-1445414919) && !File.Exists(tempFolder + StringLookup.Get(-1445423477)))) {
                    // Inside the parentheses && binds tighter than ||: this case needs the first
                    // file plus either of two platform names, each paired with the absence of its
                    // own marker file.
                    updateInf = tempFolder + StringLookup.Get(-1445423381);
                    string altSubfolder = Path.Combine(tempFolder, StringLookup.Get(-1445423413));
                    if (Directory.Exists(altSubfolder)) {
                        sourceDir = new DirectoryInfo(altSubfolder);
                        PrepareAlternateFolder(sourceDir.FullName);
                    }
                } else if (File.Exists(infCandidate1) && sourceVersion < versionBoundary1) {
                    updateInf = infCandidate1;
                } else if (File.Exists(infCandidate2) && sourceVersion < versionBoundary1) {
                    updateInf = infCandidate2;
                    // GetFiles is not recursive, so a root holding only subfolders counts as
                    // empty. In that case the first looked-up subfolder is preferred, and the
                    // second is tried only when the first is missing. The second uses the same
                    // looked-up string that platformName is compared with above.
                    if (sourceDir.GetFiles().Length == 0) {
                        string firstFolder = Path.Combine(tempFolder, StringLookup.Get(-1445423304));
                        string secondFolder = Path.Combine(tempFolder, StringLookup.Get(-1445414989));
                        if (Directory.Exists(firstFolder)) {
                            sourceDir = new DirectoryInfo(firstFolder);
                        } else if (Directory.Exists(secondFolder)) {
                            sourceDir = new DirectoryInfo(secondFolder);
                        }
                    }
                } else if (File.Exists(infCandidate3) && sourceVersion >= versionBoundary1 && sourceVersion < versionBoundary2) {
                    updateInf = infCandidate3;
                } else if (File.Exists(infCandidate4) && sourceVersion >= versionBoundary1 && sourceVersion < versionBoundary2) {
                    updateInf = infCandidate4;
                } else if (File.Exists(infCandidate5) && sourceVersion >= versionBoundary1 && sourceVersion < versionBoundary2) {
                    updateInf = infCandidate5;
                    // The same empty-root fallback as for the second candidate, applied in the
                    // middle version range.
                    if (sourceDir.GetFiles().Length == 0) {
                        string firstFolder = Path.Combine(tempFolder, StringLookup.Get(-1445423304));
                        string secondFolder = Path.Combine(tempFolder, StringLookup.Get(-1445414989));
                        if (Directory.Exists(firstFolder)) {
                            sourceDir = new DirectoryInfo(firstFolder);
                        } else if (Directory.Exists(secondFolder)) {
                            sourceDir = new DirectoryInfo(secondFolder);
                        }
                    }
                } else if (File.Exists(infCandidate6) && sourceVersion >= versionBoundary2) {
                    updateInf = infCandidate6;
                } else if (File.Exists(infCandidate7) && sourceVersion >= versionBoundary2) {
                    updateInf = infCandidate7;
                } else if (File.Exists(infCandidate8)) {
                    // This candidate has no version condition, so whenever its file exists,
                    // candidates nine and ten below are never considered.
                    updateInf = infCandidate8;
                    string subfolder = Path.Combine(tempFolder, StringLookup.Get(-1445423304));
                    if (Directory.Exists(subfolder)) {
                        sourceDir = new DirectoryInfo(subfolder);
                        PrepareAlternateFolder(sourceDir.FullName);
                    }
                } else if (File.Exists(infCandidate9) && sourceVersion < versionBoundary1) {
                    updateInf = infCandidate9;
                    string subfolder = Path.Combine(tempFolder, StringLookup.Get(-1445423315));
                    if (Directory.Exists(subfolder)) {
                        sourceDir = new DirectoryInfo(subfolder);
                        // Every file from one looked-up folder under the extracted root is moved
                        // into the new sourceDir; File.Move throws if a file of that name is
                        // already there. The same folder comes up again in the fix-ups further
                        // down.
                        foreach (string file in Directory.GetFiles(tempFolder + StringLookup.Get(-1445423343))) {
                            File.Move(file, sourceDir.FullName + Path.DirectorySeparatorChar + Path.GetFileName(file));
                        }
                    }
                } else if (File.Exists(infCandidate10) && sourceVersion >= versionBoundary1) {
                    // Mirrors the previous case for versionBoundary1 and above, with a different
                    // destination subfolder and the same source folder.
                    updateInf = infCandidate10;
                    string subfolder = Path.Combine(tempFolder, StringLookup.Get(-1445423348));
                    if (Directory.Exists(subfolder)) {
                        sourceDir = new DirectoryInfo(subfolder);
                        foreach (string file in Directory.GetFiles(tempFolder + StringLookup.Get(-1445423343))) {
                            File.Move(file, sourceDir.FullName + Path.DirectorySeparatorChar + Path.GetFileName(file));
                        }
                    }
                } else if (!File.Exists(updateInf)) {
                    // Uses the same marker file as the platform switch above, but for a third
                    // platform name, and picks its own file and subfolder instead of switching the
                    // platform.
                    if (platformName == StringLookup.Get(-1445414972) && File.Exists(tempFolder + StringLookup.Get(-1445423541))) {
                        updateInf = tempFolder + StringLookup.Get(-1445423248);
                        string subfolder = Path.Combine(tempFolder, StringLookup.Get(-1445423280));
                        if (Directory.Exists(subfolder)) {
                            sourceDir = new DirectoryInfo(subfolder);
                            PrepareAlternateFolder(sourceDir.FullName);
                        }
                    } else {
                        // With both files present, the package is driven by the second file read
                        // as script lines. Each matching command either goes to
                        // IntegrateSubPackage or is installed as a nested package, and the method
                        // returns without using updateInf.
                        if (File.Exists(tempFolder + StringLookup.Get(-1445423291)) && File.Exists(tempFolder + StringLookup.Get(-1445423176))) {
                            StringCollection scriptLines = new StringCollection();
                            ReadScriptLines(tempFolder + StringLookup.Get(-1445423176), ref scriptLines, false, true);
                            foreach (string scriptLine in scriptLines) {
                                if (scriptLine.StartsWith(StringLookup.Get(-1445423211), ignoreCaseComparison) || scriptLine.StartsWith(StringLookup.Get(-1445423220), ignoreCaseComparison)) {
                                    if (scriptLine.IndexOf(StringLookup.Get(-1445233508)) > -1) {
                                        // The command is everything after the first delimiter,
                                        // with quotes trimmed, and commandFile stops one character
                                        // before the second delimiter. With the delimiter at index
                                        // 9, commandFile is the first eight characters, trimmed.
                                        // If the delimiter is missing or at index 0, Math.Max
                                        // turns the negative length into 0 and commandFile is
                                        // empty.
                                        string command = scriptLine.Substring(scriptLine.IndexOf(StringLookup.Get(-1445233508)) + 1).Trim('"');
                                        string commandFile = command.Substring(0, Math.Max(0, command.IndexOf(StringLookup.Get(-1445232834)) - 1)).Trim();
                                        if (File.Exists(tempFolder + StringLookup.Get(-1445423118) + commandFile)) {
                                            if (commandFile.Equals(StringLookup.Get(-1445423130), ignoreCaseComparison) || commandFile.Equals(StringLookup.Get(-1445423150), ignoreCaseComparison)) {
                                                // The arguments start one character before the
                                                // second delimiter, so the character dropped from
                                                // commandFile is kept here until Trim removes
                                                // surrounding spaces.
                                                IntegrateSubPackage(tempFolder + StringLookup.Get(-1445423118) + commandFile, command.Substring(command.IndexOf(StringLookup.Get(-1445232834)) - 1).Trim(), false);
                                            } else {
                                                // Any other extracted file is moved into
                                                // workingFolder under a lowercase name and installed
                                                // as a nested package, with an empty display name, a
                                                // fixed temporary folder under workingFolder and no
                                                // progress count. Because listIndex is passed on,
                                                // the nested install also adds a list entry, with an
                                                // empty name, whenever listIndex is zero or more.
                                                // The moved file is deleted afterwards, which frees
                                                // the name for a later command.
                                                string[] nestedPackage = new string[2] { string.Empty, (workingFolder + StringLookup.Get(-1445232955) + commandFile).ToLowerInvariant() };
                                                File.Move(tempFolder + StringLookup.Get(-1445423118) + commandFile, nestedPackage[1]);
                                                InstallPackage(nestedPackage, listIndex, workingFolder + StringLookup.Get(-1445423155), false);
                                                DeleteFileIfExists(nestedPackage[1]);
                                            }
                                        }
                                    }
                                }
                            }
                            // Returns true once all script lines are scanned, whatever the
                            // commands did; results of nested installs are not collected.
                            return success;
                        }
                        // Either of these files sends the original executable to
                        // IntegrateSubPackage, as in the early case near the top, but with a
                        // different looked-up argument.
                        if (File.Exists(tempFolder + StringLookup.Get(-1445424067)) || File.Exists(tempFolder + StringLookup.Get(-1445424081))) {
                            IntegrateSubPackage(package[1], StringLookup.Get(-1445424104), true);
                            return success;
                        }
                        // Without confirmations the answer stays Yes. When the user is asked, any
                        // answer other than Yes returns true without doing anything, while Yes
                        // hands the package to ProcessOtherPackage.
                        DialogResult answer = DialogResult.Yes;
                        if (confirmationsEnabled) {
                            messageParts = new string[6] { package[0], StringLookup.Get(-1445446358), languageStrings[864], languageStrings[859], StringLookup.Get(-1445233652), languageStrings[866] };
                            answer = MessageBox.Show(Owner, string.Concat(messageParts), languageStrings[7], MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                        }
                        if (!answer.Equals(DialogResult.Yes)) { return success; }
                        ProcessOtherPackage(package[1], package[0], tempFolder);
                        return success;
                    }
                }
                // targetSubfolder lies in sourceFolder, the tree the copies go into, and
                // packageSubfolder lies in sourceDir. A package that brings this subfolder when
                // the tree lacks it is handed to ProcessOtherPackage. When both exist, the
                // subfolder is copied across after the main copy.
                string targetSubfolder = sourceFolder + StringLookup.Get(-1445424115);
                string packageSubfolder = sourceDir.FullName + StringLookup.Get(-1445424016);
                if (Directory.Exists(packageSubfolder) && !Directory.Exists(targetSubfolder)) {
                    ProcessOtherPackage(package[1], package[0], tempFolder);
                } else {
                    // sectionSuffix keeps the value from the last matching line, since each match
                    // overwrites it; with no value separator, IndexOf gives -1 and the whole line
                    // is kept. It is used only when the six files are expanded further down.
                    string sectionSuffix = string.Empty;
                    StringCollection infLines = new StringCollection();
                    File.SetAttributes(updateInf, FileAttributes.Normal);                          // remove attributes eg readonly
                    // The encoding is chosen from the file before reading. The finally block
                    // disposes the reader, which also closes the FileStream, even when reading
                    // throws.
                    TextReader reader = new StreamReader(new FileStream(updateInf, FileMode.Open, FileAccess.Read), DetectEncoding(updateInf));
                    try {
                        string line;
                        while ((line = reader.ReadLine()) != null) {
                            line = line.Trim();
                            // Lines are trimmed before every test, so indented blank lines and
                            // lines starting with the looked-up marker are skipped as well.
                            if (line.Length != 0 && !line.StartsWith(StringLookup.Get(-1445237342))) {
                                // A line containing this text is kept only when IsOptionEnabled
                                // returns true for languageStrings[123]; all other lines pass this
                                // test.
                                if (line.IndexOf(StringLookup.Get(-1445430801), ignoreCaseComparison) <= -1 || IsOptionEnabled(ref languageStrings[123])) {
                                    // Lines with any of three prefixes are dropped before the
                                    // suffix capture and trailing cut below.
                                    if (!line.StartsWith(StringLookup.Get(-1445424028), ignoreCaseComparison)
                                        && !line.StartsWith(StringLookup.Get(-1445423963), ignoreCaseComparison)
                                        && !line.StartsWith(StringLookup.Get(-1445423899), ignoreCaseComparison)
                                    ) {
                                        if (line.StartsWith(StringLookup.Get(-1445423909), ignoreCaseComparison)) {
                                            sectionSuffix = line.Substring(line.IndexOf(valueSeparator) + 1);
                                        }
                                        // Text from the last occurrence of the same marker that
                                        // skips whole lines is cut only when it comes after the
                                        // last occurrence of a second string. With the marker last
                                        // at index 20 and the second string last at 12, the first
                                        // 20 characters are kept; with the second string last at
                                        // 25, the line stays whole. With neither present, both
                                        // indexes are -1 and the line is kept.
                                        if (line.LastIndexOf(StringLookup.Get(-1445237342)) > line.LastIndexOf(StringLookup.Get(-1445330342))) {
                                            infLines.Add(line.Substring(0, line.LastIndexOf(StringLookup.Get(-1445237342))).Trim());
                                        } else {
                                            infLines.Add(line);
                                        }
                                    }
                                }
                            }
                        }
                    } finally {
                        reader.Dispose();
                    }
                    // A limit of -1 is ignored by the test below.
                    int buildLimit = ParseIntOrMinusOne(ReadKeyValueStatic(ref infLines, StringLookup.Get(-1445423823)));
                    int majorLimit = ParseIntOrMinusOne(ReadKeyValueStatic(ref infLines, StringLookup.Get(-1445423830)));
                    int minorLimit = ParseIntOrMinusOne(ReadKeyValueStatic(ref infLines, StringLookup.Get(-1445423862)));
                    int upperLanguageLimit = ParseIntOrMinusOne(ReadKeyValueStatic(ref infLines, StringLookup.Get(-1445423766)));
                    int lowerLanguageLimit = ParseIntOrMinusOne(ReadKeyValueStatic(ref infLines, StringLookup.Get(-1445423800)));
                    // Breaking any limit means a warning, no integration and a return of true. The
                    // build, major and minor limits act as maximums: buildLimit 2600 against a
                    // Build of 2900 warns. The language limits compare their value divided by 256
                    // using integer division: upperLanguageLimit 2560 gives 10 and warns for a
                    // sourceLanguageCode below 10, while lowerLanguageLimit 2560 warns above 10.
                    // The marker file excuses only the lower test, because && binds tighter than
                    // ||.
                    if (buildLimit != -1 && buildLimit < sourceVersion.Build || (majorLimit != -1 && majorLimit < sourceVersion.Major || (minorLimit != -1 && minorLimit < sourceVersion.Minor
                        || (upperLanguageLimit != -1 && upperLanguageLimit / 256 > sourceLanguageCode
                            || lowerLanguageLimit != -1 && lowerLanguageLimit / 256 < sourceLanguageCode && !File.Exists(tempFolder + StringLookup.Get(-1445423698)))))) {
                        // The warning names sourceLabel, the display name and the executable; the
                        // method then skips to its end and returns true.
                        object[] warningParts = new object[6] { languageStrings[1607], sourceLabel, package[0], StringLookup.Get(-1445423743), package[1], StringLookup.Get(-1445455077) };
                        MessageBox.Show(Owner, string.Concat(warningParts), StringLookup.Get(-1445423734), MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    } else {        // Continue
                        // With checkConflictingFiles set, one file in sourceDir sends the whole
                        // package to ProcessOtherPackage; otherwise, top-level files matching a
                        // pattern are deleted before integration.
                        if (checkConflictingFiles) {
                            if (File.Exists(sourceDir.FullName + StringLookup.Get(-1445423643))) {
                                ProcessOtherPackage(package[1], package[0], tempFolder);
                                return success;
                            }
                            foreach (string file in Directory.GetFiles(sourceDir.FullName, StringLookup.Get(-1445423664))) {
                                DeleteFileIfExists(file);
                            }
                        }
                        if (mergeSubfolders) {
                            // Files from this subfolder move up into sourceDir only where no file
                            // of that name exists. A clash shows a message box without an owner
                            // and leaves both files where they are.
                            if (Directory.Exists(sourceDir.FullName + StringLookup.Get(-1445423676))) {
                                foreach (string file in Directory.GetFiles(sourceDir.FullName + StringLookup.Get(-1445423676))) {
                                    string target = sourceDir.FullName + Path.DirectorySeparatorChar + Path.GetFileName(file);
                                    if (!File.Exists(target)) {
                                        File.Move(file, target);
                                    } else {
                                        MessageBox.Show(StringLookup.Get(-1445423665) + Path.GetFileName(file) + StringLookup.Get(-1445439494) + package[0]);
                                    }
                                }
                            }
                            // The same merge for a second subfolder. Because it runs after the
                            // first, the first subfolder's files take the free names first.
                            if (Directory.Exists(sourceDir.FullName + StringLookup.Get(-1445424606))) {
                                foreach (string file in Directory.GetFiles(sourceDir.FullName + StringLookup.Get(-1445424606))) {
                                    string target = sourceDir.FullName + Path.DirectorySeparatorChar + Path.GetFileName(file);
                                    if (!File.Exists(target)) {
                                        File.Move(file, target);
                                    } else {
                                        MessageBox.Show(StringLookup.Get(-1445423665) + Path.GetFileName(file) + StringLookup.Get(-1445439494) + package[0]);
                                    }
                                }
                            }
                        }
                        // These two subfolders overwrite: each same-named file in sourceDir is
                        // deleted before the move. They run after the merges, so their files
                        // replace merged ones, and the second subfolder's copy wins over the
                        // first's.
                        if (Directory.Exists(sourceDir.FullName + StringLookup.Get(-1445455724))) {
                            foreach (string file in Directory.GetFiles(sourceDir.FullName + StringLookup.Get(-1445455724))) {
                                string target = sourceDir.FullName + Path.DirectorySeparatorChar + Path.GetFileName(file);
                                DeleteFileIfExists(target);
                                File.Move(file, target);
                            }
                        }
                        if (Directory.Exists(sourceDir.FullName + StringLookup.Get(-1445424611))) {
                            foreach (string file in Directory.GetFiles(sourceDir.FullName + StringLookup.Get(-1445424611))) {
                                string target = sourceDir.FullName + Path.DirectorySeparatorChar + Path.GetFileName(file);
                                DeleteFileIfExists(target);
                                File.Move(file, target);
                            }
                        }
                        // Stays true unless some top-level file in sourceDir fails
                        // HasMatchingFile, and is also true for an empty sourceDir. It is computed
                        // after the moves above, so moved files count. When it stays true, the
                        // renames and fix-ups below are skipped.
                        bool onlyMatchingFiles = true;
                        foreach (FileInfo info in sourceDir.GetFiles()) {
                            if (!HasMatchingFile(info.Name)) {
                                onlyMatchingFiles = false;
                                break;
                            }
                        }
                        // The presence of this file adds a fixed entry to addedEntries.
                        if (File.Exists(sourceDir.FullName + StringLookup.Get(-1445424628))) {
                            AddSectionEntry(StringLookup.Get(-1445424513), ref addedEntries, StringLookup.Get(-1445424551));
                        }
                        if (mergeSubfolders) {
                            // Collects the lines of three sections into one list for the move
                            // below; if the list is empty, the move is skipped.
                            StringCollection bootFiles = new StringCollection();
                            bootFiles.AddRange(GetSectionLines(ref infLines, StringLookup.Get(-1445424464)));
                            bootFiles.AddRange(GetSectionLines(ref infLines, StringLookup.Get(-1445424468)));
                            bootFiles.AddRange(GetSectionLines(ref infLines, StringLookup.Get(-1445424507)));
                            if (bootFiles.Count > 0) {
                                for (int bootIndex = 0; bootIndex < bootFiles.Count; bootIndex++) { // Remove parameters from the file name
                                    bootFiles[bootIndex] = bootFiles[bootIndex].ToUpperInvariant();
                                    int cut = bootFiles[bootIndex].IndexOf(StringLookup.Get(-1445239204));
                                    if (cut > -1) {
                                        bootFiles[bootIndex] = bootFiles[bootIndex].Substring(0, cut).Trim();
                                    }
                                }
                                // Only files at the extracted root are considered, even when
                                // sourceDir is a subfolder. A listed name moves to a lowercase
                                // name in a looked-up subfolder unless that target already exists;
                                // the source path is rebuilt from the uppercase name rather than
                                // taken from file.
                                foreach (string file in Directory.GetFiles(tempFolder)) {
                                    string upperName = Path.GetFileName(file).ToUpperInvariant();
                                    string target = tempFolder + StringLookup.Get(-1445424391) + upperName.ToLowerInvariant();
                                    if (bootFiles.Contains(upperName) && !File.Exists(target)) {
                                        File.Move(tempFolder + StringLookup.Get(-1445232955) + upperName, target);
                                    }
                                }
                            }
                            // Each of three names present at the extracted root is renamed in
                            // place, with a looked-up prefix added.
                            StringCollection hiddenFiles = new StringCollection();
                            hiddenFiles.Add(StringLookup.Get(-1445257104));
                            hiddenFiles.Add(StringLookup.Get(-1445256212));
                            hiddenFiles.Add(StringLookup.Get(-1445257196));
                            foreach (string hiddenFile in hiddenFiles) {
                                string hiddenPath = Path.Combine(tempFolder, hiddenFile);
                                if (File.Exists(hiddenPath)) {
                                    File.Move(hiddenPath, Path.Combine(tempFolder, StringLookup.Get(-1445322303) + hiddenFile));
                                }
                            }
                        }
                        if (!onlyMatchingFiles) {
                            // When both folders and the marker file exist, the first folder goes
                            // to IntegrateFolder and is removed, and the second folder's files are
                            // moved up to the extracted root. The same marker file makes the
                            // per-file loop below call ReportStatus.
                            if (Directory.Exists(tempFolder + StringLookup.Get(-1445423343)) && Directory.Exists(tempFolder + StringLookup.Get(-1445424414)) && File.Exists(tempFolder + StringLookup.Get(-1445424430))) {
                                IntegrateFolder(tempFolder + StringLookup.Get(-1445423343));
                                DeleteDirectoryForce(tempFolder + StringLookup.Get(-1445423343));
                                foreach (string file in Directory.GetFiles(tempFolder + StringLookup.Get(-1445424414))) {
                                    File.Move(file, tempFolder + Path.DirectorySeparatorChar + Path.GetFileName(file));
                                }
                            }
                            // Under this marker, two files are copied to new names and four are
                            // renamed inside sourceDir; File.Copy and File.Move throw if a
                            // destination already exists.
                            if (File.Exists(tempFolder + StringLookup.Get(-1445424333))) {
                                if (File.Exists(sourceDir.FullName + StringLookup.Get(-1445424362))) {
                                    File.Copy(sourceDir.FullName + StringLookup.Get(-1445424362), sourceDir.FullName + StringLookup.Get(-1445424383));
                                }
                                if (File.Exists(sourceDir.FullName + StringLookup.Get(-1445424270))) {
                                    File.Copy(sourceDir.FullName + StringLookup.Get(-1445424270), sourceDir.FullName + StringLookup.Get(-1445424275));
                                }
                                if (File.Exists(sourceDir.FullName + StringLookup.Get(-1445424295))) {
                                    File.Move(sourceDir.FullName + StringLookup.Get(-1445424295), sourceDir.FullName + StringLookup.Get(-1445424204));
                                }
                                if (File.Exists(sourceDir.FullName + StringLookup.Get(-1445424223))) {
                                    File.Move(sourceDir.FullName + StringLookup.Get(-1445424223), sourceDir.FullName + StringLookup.Get(-1445424227));
                                }
                                if (File.Exists(sourceDir.FullName + StringLookup.Get(-1445424140))) {
                                    File.Move(sourceDir.FullName + StringLookup.Get(-1445424140), sourceDir.FullName + StringLookup.Get(-1445424160));
                                }
                                if (File.Exists(sourceDir.FullName + StringLookup.Get(-1445424173))) {
                                    File.Move(sourceDir.FullName + StringLookup.Get(-1445424173), sourceDir.FullName + StringLookup.Get(-1445424178));
                                }
                            }
                            // Only the first file matching the pattern is renamed; any further
                            // matches keep their names.
                            string[] found = Directory.GetFiles(sourceDir.FullName, StringLookup.Get(-1445425089));
                            if (found.Length > 0) { File.Move(found[0], sourceDir.FullName + StringLookup.Get(-1445425105)); }
                            // Names matching these patterns are added to the excludedFiles02 and
                            // excludedFiles03 fields, which the per-file check below consults, so
                            // these files are not vetted.
                            foreach (string file in Directory.GetFiles(sourceDir.FullName, StringLookup.Get(-1445425125))) {
                                excludedFiles02.Add(Path.GetFileName(file));
                            }
                            foreach (string file in Directory.GetFiles(sourceDir.FullName, StringLookup.Get(-1445425142))) {
                                excludedFiles03.Add(Path.GetFileName(file));
                            }
                            foreach (string file in Directory.GetFiles(sourceDir.FullName, StringLookup.Get(-1445425030))) {
                                excludedFiles03.Add(Path.GetFileName(file));
                            }
                            // The same first-match rename with another pattern, followed by two
                            // fixed renames.
                            found = Directory.GetFiles(sourceDir.FullName, StringLookup.Get(-1445425046));
                            if (found.Length > 0) { File.Move(found[0], sourceDir.FullName + StringLookup.Get(-1445425058)); }
                            if (File.Exists(sourceDir.FullName + StringLookup.Get(-1445425078))) { File.Move(sourceDir.FullName + StringLookup.Get(-1445425078), sourceDir.FullName + StringLookup.Get(-1445424987)); }
                            if (File.Exists(sourceDir.FullName + StringLookup.Get(-1445425006))) { File.Move(sourceDir.FullName + StringLookup.Get(-1445425006), sourceDir.FullName + StringLookup.Get(-1445425011)); }
                            // The copy needs both a marker at the extracted root and the source
                            // file in sourceDir.
                            if (File.Exists(tempFolder + StringLookup.Get(-1445424902)) && File.Exists(sourceDir.FullName + StringLookup.Get(-1445424931))) {
                                File.Copy(sourceDir.FullName + StringLookup.Get(-1445424931), sourceDir.FullName + StringLookup.Get(-1445424952));
                            }
                            if (File.Exists(sourceDir.FullName + StringLookup.Get(-1445424859))) {
                                File.Move(sourceDir.FullName + StringLookup.Get(-1445424859), sourceDir.FullName + StringLookup.Get(-1445424874));
                            }
                            // The first file is deleted, and the second is run on the extracted
                            // folder with a looked-up argument prefix. Then the second file and a
                            // third are deleted, so none of them stays at the extracted root.
                            if (File.Exists(tempFolder + StringLookup.Get(-1445424891)) && File.Exists(tempFolder + StringLookup.Get(-1445424781))) {
                                DeleteFileIfExists(tempFolder + StringLookup.Get(-1445424891));
                                RunProgram(tempFolder + StringLookup.Get(-1445424781), StringLookup.Get(-1445424786) + tempFolder + StringLookup.Get(-1445330342));
                                DeleteFileIfExists(tempFolder + StringLookup.Get(-1445424781));
                                DeleteFileIfExists(tempFolder + StringLookup.Get(-1445424801));
                            }
                        }
                        // A snapshot of sourceDir taken after all moves and renames; both the
                        // empty check and the per-file loop use it.
                        FileInfo[] sourceFiles = sourceDir.GetFiles();
                        if (sourceFiles.Length == 0) {          // Empty folder
                            // An empty sourceDir is accepted when the package and target
                            // subfolders both exist, since that subfolder is copied later, or when
                            // any of nine marker files sits at the extracted root; otherwise the
                            // user may send the package to ProcessOtherPackage.
                            if (!Directory.Exists(packageSubfolder) || !Directory.Exists(targetSubfolder)) {
                                if (!File.Exists(tempFolder + StringLookup.Get(-1445424822)) && !File.Exists(tempFolder + StringLookup.Get(-1445424723))
                                    && !File.Exists(tempFolder + StringLookup.Get(-1445424768)) && !File.Exists(tempFolder + StringLookup.Get(-1445424668))
                                    && !File.Exists(tempFolder + StringLookup.Get(-1445424680)) && !File.Exists(tempFolder + StringLookup.Get(-1445421508))
                                    && !File.Exists(tempFolder + StringLookup.Get(-1445421552)) && !File.Exists(tempFolder + StringLookup.Get(-1445421452))
                                    && !File.Exists(tempFolder + StringLookup.Get(-1445421464))
                                ) {
                                    DialogResult answer = DialogResult.Yes;
                                    if (confirmationsEnabled) {
                                        messageParts = new string[6] { package[0], StringLookup.Get(-1445446358), languageStrings[864], languageStrings[859], StringLookup.Get(-1445233652), languageStrings[866] };
                                        answer = MessageBox.Show(Owner, string.Concat(messageParts), languageStrings[7], MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                                    }
                                    if (!answer.Equals(DialogResult.Yes)) { return success; }
                                    ProcessOtherPackage(package[1], package[0], tempFolder);
                                    return success;
                                }
                            }
                        }
                        string fileName = string.Empty;
                        string filePath = string.Empty;
                        // Vets each file. A file that passes every filter below but is not one of
                        // three recognised names, or has no section found, stops integration: the
                        // user may hand the package to ProcessOtherPackage, and the method returns
                        // true either way.
                        for (int fileIndex = 0; fileIndex < sourceFiles.Length; fileIndex++) {
                            FileInfo sourceFile = sourceFiles[fileIndex];
                            string lowerName = sourceFile.Name.ToLowerInvariant();
                            // The marker is checked for every file, so ReportStatus runs once per
                            // file for as long as the marker exists.
                            if (File.Exists(tempFolder + StringLookup.Get(-1445424430))) {
                                ReportStatus(StringLookup.Get(-1445421492));
                            }
                            // Runs for every file, before any of the filters.
                            ResetFileState(lowerName, false);
                            // A file already accepted by HasMatchingFile, or listed in any of the
                            // twenty-nine excluded-file lists, needs no vetting.
                            if (!HasMatchingFile(lowerName) && !excludedFiles01.Contains(lowerName) && !excludedFiles02.Contains(lowerName) && !excludedFiles03.Contains(lowerName)
                                && !excludedFiles04.Contains(lowerName) && !excludedFiles05.Contains(lowerName) && !excludedFiles06.Contains(lowerName)
                                && !excludedFiles07.Contains(lowerName) && !excludedFiles08.Contains(lowerName) && !excludedFiles09.Contains(lowerName)
                                && !excludedFiles10.Contains(lowerName) && !excludedFiles11.Contains(lowerName) && !excludedFiles12.Contains(lowerName)
                                && !excludedFiles13.Contains(lowerName) && !excludedFiles14.Contains(lowerName) && !excludedFiles15.Contains(lowerName)
                                && !excludedFiles16.Contains(lowerName) && !excludedFiles17.Contains(lowerName) && !excludedFiles18.Contains(lowerName)
                                && !excludedFiles19.Contains(lowerName) && !excludedFiles20.Contains(lowerName) && !excludedFiles21.Contains(lowerName)
                                && !excludedFiles22.Contains(lowerName) && !excludedFiles23.Contains(lowerName) && !excludedFiles24.Contains(lowerName)
                                && !excludedFiles25.Contains(lowerName) && !excludedFiles26.Contains(lowerName) && !excludedFiles27.Contains(lowerName)
                                && !excludedFiles28.Contains(lowerName) && !excludedFiles29.Contains(lowerName)
                            ) {
                                // The thirty-one names are passed over only when sourceVersion
                                // equals versionBoundary4; for any other version, the trailing ||
                                // makes the whole test true and they are vetted like other files.
                                if (!lowerName.Equals(StringLookup.Get(-1445312490)) && !lowerName.Equals(StringLookup.Get(-1445312505)) && !lowerName.Equals(StringLookup.Get(-1445314839))
                                    && !lowerName.Equals(StringLookup.Get(-1445314854)) && !lowerName.Equals(StringLookup.Get(-1445425380)) && !lowerName.Equals(StringLookup.Get(-1445425396))
                                    && !lowerName.Equals(StringLookup.Get(-1445439972)) && !lowerName.Equals(StringLookup.Get(-1445425283)) && !lowerName.Equals(StringLookup.Get(-1445425297))
                                    && !lowerName.Equals(StringLookup.Get(-1445312393)) && !lowerName.Equals(StringLookup.Get(-1445425226)) && !lowerName.Equals(StringLookup.Get(-1445425247))
                                    && !lowerName.Equals(StringLookup.Get(-1445421378)) && !lowerName.Equals(StringLookup.Get(-1445317128)) && !lowerName.Equals(StringLookup.Get(-1445243598))
                                    && !lowerName.Equals(StringLookup.Get(-1445280597)) && !lowerName.Equals(StringLookup.Get(-1445421395)) && !lowerName.Equals(StringLookup.Get(-1445284804))
                                    && !lowerName.Equals(StringLookup.Get(-1445421409)) && !lowerName.Equals(StringLookup.Get(-1445421431)) && !lowerName.Equals(StringLookup.Get(-1445421317))
                                    && !lowerName.Equals(StringLookup.Get(-1445267410)) && !lowerName.Equals(StringLookup.Get(-1445421356)) && !lowerName.Equals(StringLookup.Get(-1445421371))
                                    && !lowerName.Equals(StringLookup.Get(-1445421257)) && !lowerName.Equals(StringLookup.Get(-1445421274)) && !lowerName.Equals(StringLookup.Get(-1445421295))
                                    && !lowerName.Equals(StringLookup.Get(-1445421309)) && !lowerName.Equals(StringLookup.Get(-1445421188)) && !lowerName.Equals(StringLookup.Get(-1445421214))
                                    && !lowerName.Equals(StringLookup.Get(-1445425252))
                                    || sourceVersion != versionBoundary4
                                ) {
                                    // Files in skippedFiles are passed over, as are names that
                                    // both start with one looked-up prefix and end with one
                                    // looked-up suffix; a name matching only one of the two is
                                    // still vetted.
                                    if (!skippedFiles.Contains(lowerName)) {
                                        if (!lowerName.StartsWith(StringLookup.Get(-1445421231)) || !lowerName.EndsWith(StringLookup.Get(-1445284436))) {
                                            fileName = sourceFile.Name;
                                            filePath = sourceFile.FullName;
                                            string sectionName = string.Empty;
                                            // Only three file names are looked up in infLines; any
                                            // other file keeps an empty sectionName and leads to
                                            // the hand-off below.
                                            if (fileName.Equals(StringLookup.Get(-1445280500), ignoreCaseComparison) || fileName.Equals(StringLookup.Get(-1445421243), ignoreCaseComparison) || fileName.Equals(StringLookup.Get(-1445421135), ignoreCaseComparison)) {
                                                string currentSection = string.Empty;
                                                // currentSection tracks the last header line seen,
                                                // and the first line starting with the looked-up key
                                                // or with fileName, compared with
                                                // ignoreCaseComparison, fixes sectionName. A match
                                                // before any header leaves sectionName empty, which
                                                // counts as not found.
                                                foreach (string infLine in infLines) { // Try to find a specific section name
                                                    if (infLine.StartsWith(StringLookup.Get(-1445322295))) {
                                                        currentSection = infLine.TrimStart('[').TrimEnd(']');
                                                    } else if (infLine.StartsWith(StringLookup.Get(-1445421137), ignoreCaseComparison) || infLine.StartsWith(fileName, ignoreCaseComparison)) {
                                                        sectionName = currentSection;
                                                        break;
                                                    }
                                                }
                                            }
                                            if (sectionName.Length > 0) {
                                                StringCollection diskFiles = new StringCollection();
                                                diskFiles.AddRange(GetSectionLines(ref infLines, StringLookup.Get(-1445421177)));
                                                // The section name is replaced by its value from the
                                                // collected section lines, and the text after the
                                                // last separator, without quotes, is wrapped into an
                                                // addedEntries entry. A value with no separator
                                                // gives LastIndexOf -1, so the whole value is used.
                                                sectionName = GetSettingValue(ref diskFiles, sectionName);
                                                AddSectionEntry(StringLookup.Get(-1445427672) + sectionName.Substring(sectionName.LastIndexOf(StringLookup.Get(-1445239204)) + 1).Trim('"') + StringLookup.Get(-1445330342), ref addedEntries, StringLookup.Get(-1445414892));
                                                // The first of the three names is expanded to one
                                                // target, and the other two share a second target.
                                                if (fileName.Equals(StringLookup.Get(-1445280500), ignoreCaseComparison)) {
                                                    ExpandFile(filePath, StringLookup.Get(-1445421059));
                                                } else {
                                                    ExpandFile(filePath, StringLookup.Get(-1445427712));
                                                }
                                            } else {
                                                DialogResult answer = DialogResult.Yes;
                                                if (confirmationsEnabled) {
                                                    messageParts = new string[10] { package[0], StringLookup.Get(-1445446358), languageStrings[864], StringLookup.Get(-1445233652), fileName, StringLookup.Get(-1445446358), languageStrings[865], languageStrings[859], StringLookup.Get(-1445233652), languageStrings[866] };
                                                    answer = MessageBox.Show(Owner, string.Concat(messageParts), languageStrings[7], MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                                                }
                                                if (!answer.Equals(DialogResult.Yes)) { return success; }
                                                ProcessOtherPackage(package[1], package[0], tempFolder);
                                                return success;
                                            }
                                        }
                                    }
                                }
                            }
                        }
                        // Each line with a value separator defines a disk key: the text before the
                        // separator, trimmed and lowercased, with a looked-up marker on both
                        // sides. Every occurrence of that key in infLines is then replaced with
                        // the disk label.
                        StringCollection diskNames = new StringCollection();
                        diskNames.AddRange(GetFilteredSectionLines(ref infLines, StringLookup.Get(-1445439518), string.Empty));
                        for (int nameIndex = 0; nameIndex < diskNames.Count; nameIndex++) {
                            string diskLabel = string.Empty;
                            if (diskNames[nameIndex].IndexOf(valueSeparator) > -1) {
                                string diskKey = StringLookup.Get(-1445258816) + diskNames[nameIndex].Substring(0, diskNames[nameIndex].IndexOf(valueSeparator)).Trim().ToLowerInvariant() + StringLookup.Get(-1445258816);
                                // A line ending with either of two strings carries its label on
                                // the next line; nameIndex is advanced so that the next line is
                                // consumed as the label instead of being read as a new key.
                                if (diskNames[nameIndex].EndsWith(StringLookup.Get(-1445421115)) || diskNames[nameIndex].EndsWith(StringLookup.Get(-1445421105))) {
                                    nameIndex++;
                                    diskLabel = diskNames[nameIndex].Trim().Trim('"');
                                } else {
                                    diskLabel = diskNames[nameIndex].Substring(diskNames[nameIndex].IndexOf(valueSeparator) + 1).Trim().Trim('"');
                                }
                                for (int lineIndex = 0; lineIndex < infLines.Count; lineIndex++) {
                                    // A line that ends with a list separator plus the key has
                                    // everything after its last list separator replaced by the
                                    // label, framed by a looked-up string on each side, so a line
                                    // of the form item, separator, key becomes item, separator,
                                    // framed label.
                                    if (infLines[lineIndex].EndsWith(listSeparator + diskKey, ignoreCaseComparison) || infLines[lineIndex].EndsWith(StringLookup.Get(-1445422032) + diskKey, ignoreCaseComparison)) {
                                        int cut = infLines[lineIndex].LastIndexOf(listSeparator) + 1;
                                        infLines[lineIndex] = infLines[lineIndex].Substring(0, cut) + StringLookup.Get(-1445330342) + diskLabel + StringLookup.Get(-1445330342);
                                    }
                                    int position;
                                    // Every remaining occurrence, found with ignoreCaseComparison,
                                    // is then replaced in turn until none is left, wherever it
                                    // sits in the line.
                                    while ((position = infLines[lineIndex].IndexOf(diskKey, ignoreCaseComparison)) > -1) {
                                        infLines[lineIndex] = infLines[lineIndex].Substring(0, position) + diskLabel + infLines[lineIndex].Substring(position + diskKey.Length);
                                    }
                                }
                            }
                        }
                        // Blank lines are dropped before the sections are read; diskNames is not
                        // needed after this.
                        RemoveBlankLines(ref infLines);
                        diskNames.Clear();
                        // The status line shows languageStrings[1591] only while these four
                        // sections are added, and is cleared after them.
                        SetCurrentSection(languageStrings[1591]);
                        // Every line of the four sections goes to AddFileEntry with the same
                        // second argument, 4. The first section is filtered by a second looked-up
                        // string, and the others by an empty one.
                        foreach (string entry in GetFilteredSectionLines(ref infLines, StringLookup.Get(-1445422023), StringLookup.Get(-1445422050))) { AddFileEntry(entry, 4); }
                        foreach (string entry in GetFilteredSectionLines(ref infLines, StringLookup.Get(-1445422080), string.Empty)) { AddFileEntry(entry, 4); }
                        foreach (string entry in GetFilteredSectionLines(ref infLines, StringLookup.Get(-1445421954), string.Empty)) { AddFileEntry(entry, 4); }
                        foreach (string entry in GetFilteredSectionLines(ref infLines, StringLookup.Get(-1445421969), string.Empty)) { AddFileEntry(entry, 4); }
                        SetCurrentSection(string.Empty);
                        // The same marker tested during the cleanup: when present, six files at
                        // the extracted root are expanded and a section entry ending in
                        // sectionSuffix is added, which ends in nothing when no suffix line was
                        // read.
                        if (File.Exists(tempFolder + StringLookup.Get(-1445426957))) {
                            ExpandFile(tempFolder + StringLookup.Get(-1445422004), StringLookup.Get(-1445421913));
                            ExpandFile(tempFolder + StringLookup.Get(-1445421937), StringLookup.Get(-1445421856));
                            ExpandFile(tempFolder + StringLookup.Get(-1445421874), StringLookup.Get(-1445421791));
                            ExpandFile(tempFolder + StringLookup.Get(-1445421815), StringLookup.Get(-1445421723));
                            ExpandFile(tempFolder + StringLookup.Get(-1445421747), StringLookup.Get(-1445421639));
                            ExpandFile(tempFolder + StringLookup.Get(-1445421695), StringLookup.Get(-1445421582));
                            AddSectionEntry(StringLookup.Get(-1445421601) + sectionSuffix, ref addedEntries, StringLookup.Get(-1445414892));
                        }
                        // Single expansions, each only when its file is present in sourceDir.
                        if (File.Exists(sourceDir.FullName + StringLookup.Get(-1445422553))) {
                            ExpandFile(sourceDir.FullName + StringLookup.Get(-1445422553), StringLookup.Get(-1445422576));
                        }
                        if (File.Exists(sourceDir.FullName + StringLookup.Get(-1445422484))) {
                            // kernelName takes the last list item of the setting, with quotes
                            // trimmed. A value with no list separator is not used, and a fixed
                            // looked-up name takes its place. The two expansions that follow
                            // happen only when the first file is present.
                            string kernelName = GetSettingValue(ref infLines, StringLookup.Get(-1445422521));
                            if (kernelName.IndexOf(listSeparator) > -1) {
                                kernelName = kernelName.Substring(kernelName.LastIndexOf(listSeparator) + 1).Trim('"');
                            } else {
                                kernelName = StringLookup.Get(-1445422498);
                            }
                            ExpandFile(sourceDir.FullName + StringLookup.Get(-1445422484), StringLookup.Get(-1445422407));
                            AddSectionEntry(StringLookup.Get(-1445422342) + kernelName, ref addedEntries, StringLookup.Get(-1445414892));
                            if (File.Exists(sourceDir.FullName + StringLookup.Get(-1445422383))) {
                                ExpandFile(sourceDir.FullName + StringLookup.Get(-1445422383), StringLookup.Get(-1445422388));
                            }
                            if (File.Exists(sourceDir.FullName + StringLookup.Get(-1445422307))) {
                                ExpandFile(sourceDir.FullName + StringLookup.Get(-1445422307), StringLookup.Get(-1445422321));
                            }
                        }
                        if (File.Exists(sourceDir.FullName + StringLookup.Get(-1445422254))) {
                            ExpandFile(sourceDir.FullName + StringLookup.Get(-1445422254), StringLookup.Get(-1445422260));
                        }
                        if (File.Exists(sourceDir.FullName + StringLookup.Get(-1445422168))) {
                            ExpandFile(sourceDir.FullName + StringLookup.Get(-1445422168), StringLookup.Get(-1445422184));
                        }
                        // The two setup branches share most steps. This one also renames a setup
                        // file and deletes two workingFolder files when a subfolder exists, and it
                        // blanks setupLines that match thirteen more prefixes.
                        if (File.Exists(tempFolder + StringLookup.Get(-1445422083))) {
                            progressPanel.Invoke(new SetTextDelegate(SetProgressText), progressPanel, languageStrings[187] + StringLookup.Get(-1445422101));
                            if (Directory.Exists(tempFolder + StringLookup.Get(-1445423676))) {
                                // The rename happens only when preserveSetupFiles is false; the
                                // two deletions in workingFolder run regardless.
                                if (!preserveSetupFiles && File.Exists(tempFolder + StringLookup.Get(-1445422116))) {
                                    File.Move(tempFolder + StringLookup.Get(-1445422116), tempFolder + StringLookup.Get(-1445422136));
                                }
                                DeleteFileIfExists(workingFolder + StringLookup.Get(-1445423067));
                                DeleteFileIfExists(workingFolder + StringLookup.Get(-1445423074));
                            }
                            // ShouldUpdateLabel receives, by ref, languageStrings[187], the same
                            // string just shown in the progress text.
                            if (ShouldUpdateLabel(ref languageStrings[187])) {
                                ApplyLanguageString(ref languageStrings[211]);
                            }
                            ReportStatus(StringLookup.Get(-1445309201));
                            // packagePlatform and packageTitle are fields, and a result equal to
                            // the key itself is replaced by a looked-up default. packageApplied
                            // records that a setup branch ran.
                            packagePlatform = GetSettingValue(ref infLines, StringLookup.Get(-1445422985));
                            if (packagePlatform.Equals(StringLookup.Get(-1445422985))) {
                                packagePlatform = StringLookup.Get(-1445246141);
                            }
                            packageTitle = GetSettingValue(ref infLines, StringLookup.Get(-1445422999));
                            if (packageTitle.Equals(StringLookup.Get(-1445422999))) {
                                packageTitle = StringLookup.Get(-1445246120);
                            }
                            packageApplied = true;
                            // Matching setupLines are set to empty rather than removed, so the
                            // count and indexes stay fixed while the loop runs; removing one would
                            // shift the next line into the current index, and that line would be
                            // skipped. Six strings match anywhere in a line, and thirteen only as
                            // prefixes.
                            for (int setupIndex = 0; setupIndex < setupLines.Count; setupIndex++) {
                                if (setupLines[setupIndex].IndexOf(StringLookup.Get(-1445311210), ignoreCaseComparison) > -1 || setupLines[setupIndex].IndexOf(StringLookup.Get(-1445309183), ignoreCaseComparison) > -1
                                    || setupLines[setupIndex].IndexOf(StringLookup.Get(-1445311084), ignoreCaseComparison) > -1 || setupLines[setupIndex].IndexOf(StringLookup.Get(-1445309015), ignoreCaseComparison) > -1
                                    || setupLines[setupIndex].IndexOf(StringLookup.Get(-1445311123), ignoreCaseComparison) > -1 || setupLines[setupIndex].IndexOf(StringLookup.Get(-1445311137), ignoreCaseComparison) > -1
                                    || setupLines[setupIndex].StartsWith(StringLookup.Get(-1445423037), ignoreCaseComparison)
                                    || setupLines[setupIndex].StartsWith(StringLookup.Get(-1445422939), ignoreCaseComparison)
                                    || setupLines[setupIndex].StartsWith(StringLookup.Get(-1445422946), ignoreCaseComparison)
                                    || setupLines[setupIndex].StartsWith(StringLookup.Get(-1445422864), ignoreCaseComparison)
                                    || setupLines[setupIndex].StartsWith(StringLookup.Get(-1445422871), ignoreCaseComparison)
                                    || setupLines[setupIndex].StartsWith(StringLookup.Get(-1445422911), ignoreCaseComparison)
                                    || setupLines[setupIndex].StartsWith(StringLookup.Get(-1445422790), ignoreCaseComparison)
                                    || setupLines[setupIndex].StartsWith(StringLookup.Get(-1445422831), ignoreCaseComparison)
                                    || setupLines[setupIndex].StartsWith(StringLookup.Get(-1445422837), ignoreCaseComparison)
                                    || setupLines[setupIndex].StartsWith(StringLookup.Get(-1445422740), ignoreCaseComparison)
                                    || setupLines[setupIndex].StartsWith(StringLookup.Get(-1445422779), ignoreCaseComparison)
                                    || setupLines[setupIndex].StartsWith(StringLookup.Get(-1445422659), ignoreCaseComparison)
                                    || setupLines[setupIndex].StartsWith(StringLookup.Get(-1445422698), ignoreCaseComparison)
                                ) {
                                    setupLines[setupIndex] = string.Empty;
                                }
                            }
                            StringCollection fileLines = new StringCollection();
                            string listFile = StringLookup.Get(-1445287405);
                            // Only when HasMatchingFile accepts the list file is it read, stripped
                            // of lines matching two patterns (the second call passes false) and
                            // written back.
                            if (HasMatchingFile(listFile)) {
                                ReadInfLines(listFile, ref fileLines, false, true);
                                ConfigUtil.RemoveMatchingLines(ref fileLines, StringLookup.Get(-1445422705));
                                ConfigUtil.RemoveMatchingLines(ref fileLines, StringLookup.Get(-1445422598), false);
                                WriteFileLines(listFile, ref fileLines);
                            }
                            // Adds a fixed entry to extraEntries and, from versionBoundary1 on,
                            // one more file entry with second argument 5.
                            AddSectionEntry(StringLookup.Get(-1445422628), ref extraEntries, StringLookup.Get(-1445238585));
                            if (sourceVersion >= versionBoundary1) {
                                AddFileEntry(StringLookup.Get(-1445403113), 5);
                            }
                        } else if (File.Exists(tempFolder + StringLookup.Get(-1445402965))) {
                            // Runs only without the first branch's marker. It blanks setupLines on
                            // the six contained strings only, skips the workingFolder cleanup, and
                            // also turns one setting off through ConfigUtil.ToggleSetting.
                            progressPanel.Invoke(new SetTextDelegate(SetProgressText), progressPanel, languageStrings[187] + StringLookup.Get(-1445403007));
                            if (ShouldUpdateLabel(ref languageStrings[187])) {
                                ApplyLanguageString(ref languageStrings[211]);
                            }
                            ReportStatus(StringLookup.Get(-1445309201));
                            packagePlatform = GetSettingValue(ref infLines, StringLookup.Get(-1445422985));
                            if (packagePlatform.Equals(StringLookup.Get(-1445422985))) {
                                packagePlatform = StringLookup.Get(-1445246141);
                            }
                            packageTitle = GetSettingValue(ref infLines, StringLookup.Get(-1445422999));
                            if (packageTitle.Equals(StringLookup.Get(-1445422999))) {
                                packageTitle = StringLookup.Get(-1445246120);
                            }
                            packageApplied = true;
                            for (int setupIndex = 0; setupIndex < setupLines.Count; setupIndex++) {
                                if (setupLines[setupIndex].IndexOf(StringLookup.Get(-1445311210), ignoreCaseComparison) > -1 || setupLines[setupIndex].IndexOf(StringLookup.Get(-1445309183), ignoreCaseComparison) > -1
                                    || setupLines[setupIndex].IndexOf(StringLookup.Get(-1445311084), ignoreCaseComparison) > -1 || setupLines[setupIndex].IndexOf(StringLookup.Get(-1445309015), ignoreCaseComparison) > -1
                                    || setupLines[setupIndex].IndexOf(StringLookup.Get(-1445311123), ignoreCaseComparison) > -1 || setupLines[setupIndex].IndexOf(StringLookup.Get(-1445311137), ignoreCaseComparison) > -1
                                ) {
                                    setupLines[setupIndex] = string.Empty;
                                }
                            }
                            StringCollection fileLines = new StringCollection();
                            string listFile = StringLookup.Get(-1445287405);
                            if (HasMatchingFile(listFile)) {
                                ReadInfLines(listFile, ref fileLines, false, true);
                                ConfigUtil.RemoveMatchingLines(ref fileLines, StringLookup.Get(-1445422705));
                                ConfigUtil.RemoveMatchingLines(ref fileLines, StringLookup.Get(-1445422598), false);
                                WriteFileLines(listFile, ref fileLines);
                            }
                            AddSectionEntry(StringLookup.Get(-1445422628), ref extraEntries, StringLookup.Get(-1445238585));
                            if (sourceVersion >= versionBoundary1) {
                                AddFileEntry(StringLookup.Get(-1445403113), 5);
                            }
                            ConfigUtil.ToggleSetting(StringLookup.Get(-1445309075), false);
                        }
                        // Everything above only prepared the package. success now comes from
                        // CopyPackageFiles, and the tree copies and nested installs below run only
                        // when it succeeded.
                        success = CopyPackageFiles(package[0], sourceDir, StringLookup.Get(-1445455101));
                        if (success) {
                            // Each of these extra trees sets sourceIsPristine to false, even when
                            // its target folder is missing and nothing is copied. A failed copy
                            // returns false at once and leaves the remaining steps undone;
                            // otherwise the temporary subfolder is removed.
                            if (Directory.Exists(tempFolder + StringLookup.Get(-1445402998))) {
                                sourceIsPristine = false;
                                if (Directory.Exists(sourceFolder + StringLookup.Get(-1445402883))) {
                                    success = CopyTreeFiltered(package[0], tempFolder + StringLookup.Get(-1445402998), sourceFolder + StringLookup.Get(-1445402883));
                                    if (!success) { return success; }
                                }
                                DeleteDirectoryForce(tempFolder + StringLookup.Get(-1445402998));
                            }
                            if (Directory.Exists(tempFolder + StringLookup.Get(-1445402905))) {
                                sourceIsPristine = false;
                                if (Directory.Exists(sourceFolder + StringLookup.Get(-1445402922))) {
                                    success = CopyTreeFiltered(package[0], tempFolder + StringLookup.Get(-1445402905), sourceFolder + StringLookup.Get(-1445402922));
                                    if (!success) { return success; }
                                }
                                DeleteDirectoryForce(tempFolder + StringLookup.Get(-1445402905));
                            }
                            // The subfolder case let through earlier: with both folders present,
                            // it is copied into sourceFolder and removed from the package.
                            if (Directory.Exists(packageSubfolder) && Directory.Exists(targetSubfolder)) {
                                sourceIsPristine = false;
                                success = CopyTreeFiltered(package[0], packageSubfolder, targetSubfolder);
                                if (!success) { return success; }
                                DeleteDirectoryForce(packageSubfolder);
                            }
                            // infLines is not used again.
                            infLines.Clear();
                            if (Directory.Exists(tempFolder + StringLookup.Get(-1445413829))) {
                                // Files matching the pattern, in one subfolder and at the
                                // extracted root (top level only), plus two fixed files, are
                                // passed to StageFileForUpdate.
                                foreach (string file in Directory.GetFiles(tempFolder + StringLookup.Get(-1445413829), StringLookup.Get(-1445413833))) { StageFileForUpdate(file); }
                            }
                            foreach (string file in Directory.GetFiles(tempFolder, StringLookup.Get(-1445413833))) { StageFileForUpdate(file); }
                            if (File.Exists(tempFolder + StringLookup.Get(-1445402940))) { StageFileForUpdate(tempFolder + StringLookup.Get(-1445402940)); }
                            if (File.Exists(tempFolder + StringLookup.Get(-1445402830))) { StageFileForUpdate(tempFolder + StringLookup.Get(-1445402830)); }
                            // Three embedded packages are each moved into workingFolder under a
                            // lowercase name and installed by a nested call, with an empty name,
                            // listIndex -1 so that no list entry is added, no progress count and
                            // the shared temporary path under workingFolder. Each moved file is
                            // deleted afterwards, and the nested results are not combined into
                            // success. The third package is installed only below versionBoundary3.
                            if (File.Exists(tempFolder + StringLookup.Get(-1445402837))) {
                                string[] nestedPackage = new string[2] { string.Empty, (workingFolder + StringLookup.Get(-1445402877)).ToLowerInvariant() };
                                File.Move(tempFolder + StringLookup.Get(-1445402837), nestedPackage[1]);
                                InstallPackage(nestedPackage, -1, workingFolder + StringLookup.Get(-1445423155), false);
                                DeleteFileIfExists(nestedPackage[1]);
                            }
                            if (File.Exists(tempFolder + StringLookup.Get(-1445402756))) {
                                string[] nestedPackage = new string[2] { string.Empty, (workingFolder + StringLookup.Get(-1445402796)).ToLowerInvariant() };
                                File.Move(tempFolder + StringLookup.Get(-1445402756), nestedPackage[1]);
                                InstallPackage(nestedPackage, -1, workingFolder + StringLookup.Get(-1445423155), false);
                                DeleteFileIfExists(nestedPackage[1]);
                            }
                            if (File.Exists(tempFolder + StringLookup.Get(-1445402811)) && sourceVersion < versionBoundary3) {
                                string[] nestedPackage = new string[2] { string.Empty, (workingFolder + StringLookup.Get(-1445402716)).ToLowerInvariant() };
                                File.Move(tempFolder + StringLookup.Get(-1445402811), nestedPackage[1]);
                                InstallPackage(nestedPackage, -1, workingFolder + StringLookup.Get(-1445423155), false);
                                DeleteFileIfExists(nestedPackage[1]);
                            }
                            // Needs the first setup branch's marker plus a file in workingFolder;
                            // six components are then marked with true.
                            if (File.Exists(tempFolder + StringLookup.Get(-1445422083)) && File.Exists(workingFolder + StringLookup.Get(-1445402724))) {
                                MarkComponent(StringLookup.Get(-1445402635), true);
                                MarkComponent(StringLookup.Get(-1445402674), true);
                                MarkComponent(StringLookup.Get(-1445403648), true);
                                MarkComponent(StringLookup.Get(-1445403558), true);
                                MarkComponent(StringLookup.Get(-1445403501), true);
                                MarkComponent(StringLookup.Get(-1445403413), true);
                            }
                        }
                    }
                }
            }
        }
        // True unless extraction failed or a copy step reported failure.
        return success;
    }
}

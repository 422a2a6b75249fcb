using System;
using System.Collections.Specialized;
using System.IO;
using System.Windows.Forms;

// Forms of biz in the short-named slices (Installation, ConfigFiles, UpdateQueue, AnswerFile,
// RunUpdate) that no other biz takes: joined to the declared member of the same shape where a slice
// shows it, else written from their callers.
public sealed partial class MainForm : Form
{
	// MainForm.Installation:780 sets aip's value under key -1445434106, the setting MainForm.Session:527 reads back
	// with ReadSetting: SetSettingValue (MainForm.ConfigFiles) is the writer of that shape, called by no slice
	// under its own name.
	void biz(ref StringCollection lines, string key, string value, bool raw) { SetSettingValue(ref lines, key, value, raw); }

	// MainForm.UpdateQueue:233 copies a package subfolder into the source as MainForm.UpdateQueue:247 does with
	// CopyTreeFiltered (same package, folder and target arguments; agj reset before both); the
	// package's lines it also passes are not read by the copy.
	bool biz(string package, string source, string target, ref StringCollection lines) { return CopyTreeFiltered(package, source, target); }

	/// <summary>
	/// Replaces every occurrence of marker in text, compared with ignoreCase as MainForm.Installation:785 tests for
	/// it, with replacement (MainForm.Installation:790).
	/// </summary>
	static void biz(ref string text, string marker, string replacement)
	{
		int position;
		while (marker.Length > 0 && (position = text.IndexOf(marker, ignoreCase)) > -1)
			text = text.Substring(0, position) + replacement + text.Substring(position + marker.Length);
	}

	/// <summary>
	/// One line of a bundle's block (MainForm.AnswerFile:721-774): the line's fixed start followed by the
	/// bundle's value under key, as the lines beside it are built from bun.vk.
	/// </summary>
	static string biz(ref ItemData bundle, string prefix, string key)
	{
		return prefix + (string)bundle.vk(key);
	}

	/// <summary>
	/// The pass over one section of a settings list, after loading (header false: MainForm.ConfigFiles:630-653)
	/// and before writing (header true: MainForm.RunUpdate:812-835, MainForm.UpdateQueue:749). Repeated entries of
	/// the section are blanked (the first stays, compared with ignoreCase; the writer leaves blank lines
	/// out), since the slices add to these sections without testing first (MainForm.RunUpdate:138-168,
	/// 449-455). With header set, a section that is missing, or was blanked with ConfigUtil.hp
	/// before (MainForm.UpdateQueue:727, MainForm.ConfigFiles's mirrored branches), is appended as its header, so the
	/// written file still holds it.
	/// </summary>
	static void biz(ref StringCollection lines, string section, bool header)
	{
		string marker = StringLookup.btg(-1445322295);
		string head = marker + section + StringLookup.btg(-1445281426);
		int start = -1;
		for (int i = 0; i < lines.Count && start < 0; i++)
			if (lines[i].StartsWith(head, ignoreCase))
				start = i;
		if (start < 0)
		{
			if (header)
				lines.Add(head);
			return;
		}
		StringCollection seen = new StringCollection();
		for (int i = start + 1; i < lines.Count && !lines[i].StartsWith(marker); i++)
		{
			string entry = lines[i].Trim();
			bool repeated = false;
			foreach (string earlier in seen)
				if (earlier.Equals(entry, ignoreCase))
					repeated = true;
			if (repeated)
				lines[i] = string.Empty;
			else if (entry.Length > 0)
				seen.Add(entry);
		}
	}

	/// <summary>
	/// One top-level file of an update package into the source (MainForm.UpdateQueue:279): the file step of
	/// CopyTreeFiltered with workingFolder as the target, the folder the package's subfolders go to
	/// (MainForm.UpdateQueue:247). False only when DecideFileCopy answers Abort.
	/// </summary>
	bool biz(string package, FileInfo file)
	{
		CopyDecision decision = DecideFileCopy(package, file.FullName, workingFolder);
		if (decision == CopyDecision.Copy)
			file.CopyTo(Path.Combine(workingFolder, file.Name), true);
		return decision != CopyDecision.Abort;
	}
}

// Stand-in for CabLib, the third-party native cabinet (.CAB) library that no package registry
// serves. Compress hands on to Debian's gcab, Extract to Debian's cabextract; both do the real work.
// gcab writes MSZIP only, so the LZX levels asked for through SwitchCompression give MSZIP cabinets,
// which every cabinet reader takes; gcab always stores UTF-8 names and the files' dates.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;

namespace CabLib
{
	public class Compress
	{
		public enum eCompress { NONE, MSZIP, LZX, LZX_21 }

		/// <summary>Reports the number of files compressed so far, once per file as gcab adds it.</summary>
		public delegate void delUpdateStatus(int s32_FilesDone);
		public event delUpdateStatus evUpdateStatus;

		eCompress compression = eCompress.MSZIP;

		public void SwitchCompression(eCompress e_Compress) { compression = e_Compress; }

		/// <summary>Packs the files of a folder (filter null: all; with subfolders when recursive) into one
		/// cabinet, named relative to the folder.</summary>
		public void CompressFolder(string s_Folder, string s_CabFile, string s_Filter, bool b_Recursive, bool b_StorePaths, int s32_SplitSize)
		{
			string root = Path.GetFullPath(s_Folder).TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar;
			List<string> names = new List<string>();
			foreach (string f in Directory.GetFiles(root, s_Filter ?? "*", b_Recursive ? SearchOption.AllDirectories : SearchOption.TopDirectoryOnly))
				names.Add(b_StorePaths ? f.Substring(root.Length) : Path.GetFileName(f));
			Gcab(root, names, s_CabFile, s32_SplitSize);
		}

		/// <summary>Packs a list of { file path, name in the cabinet } pairs into one cabinet.</summary>
		public void CompressFileList(ArrayList i_FileList, string s_CabFile, bool b_UTF8Names, bool b_StoreDates, int s32_SplitSize)
		{
			string stage = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N")) + Path.DirectorySeparatorChar;
			try
			{
				List<string> names = new List<string>();
				foreach (string[] pair in i_FileList)
				{
					string name = pair[1].Replace('\\', Path.DirectorySeparatorChar);
					Directory.CreateDirectory(Path.GetDirectoryName(stage + name));
					File.Copy(pair[0], stage + name);
					File.SetLastWriteTimeUtc(stage + name, File.GetLastWriteTimeUtc(pair[0]));
					names.Add(name);
				}
				Gcab(stage, names, s_CabFile, s32_SplitSize);
			}
			finally { if (Directory.Exists(stage)) Directory.Delete(stage, true); }
		}

		void Gcab(string folder, List<string> names, string cabFile, int splitSize)
		{
			if (splitSize != 0) throw new NotSupportedException("Split cabinets are not made by this stand-in.");
			string cab = Path.GetFullPath(cabFile);
			Directory.CreateDirectory(Path.GetDirectoryName(cab));
			ProcessStartInfo si = new ProcessStartInfo("gcab", "-c -v " + (compression == eCompress.NONE ? "" : "-z ") + Quote(cab))
			{ UseShellExecute = false, WorkingDirectory = folder, RedirectStandardOutput = true, RedirectStandardError = true };
			foreach (string n in names) si.Arguments += " " + Quote(n);
			using (Process p = Process.Start(si))
			{
				System.Threading.Tasks.Task<string> err = p.StandardError.ReadToEndAsync();
				// gcab names each file on its own line as it adds it.
				int done = 0;
				while (p.StandardOutput.ReadLine() != null)
				{
					delUpdateStatus status = evUpdateStatus;
					if (status != null) status(++done);
				}
				p.WaitForExit();
				if (p.ExitCode != 0) throw new IOException("gcab: " + err.Result.Trim());
			}
		}

		internal static string Quote(string s) { return "\"" + s.Replace("\\", "\\\\").Replace("\"", "\\\"") + "\""; }
	}

	public class Extract
	{
		/// <summary>Unpacks every file of a cabinet into the folder, keeping the stored subfolders.</summary>
		public void ExtractFile(string s_CabFile, string s_Folder)
		{
			Directory.CreateDirectory(s_Folder);
			ProcessStartInfo si = new ProcessStartInfo("cabextract", "-q -d " + Compress.Quote(s_Folder) + " " + Compress.Quote(s_CabFile))
			{ UseShellExecute = false, RedirectStandardError = true };
			using (Process p = Process.Start(si))
			{
				string err = p.StandardError.ReadToEnd();
				p.WaitForExit();
				if (p.ExitCode != 0) throw new IOException("cabextract: " + err.Trim());
			}
		}
	}
}

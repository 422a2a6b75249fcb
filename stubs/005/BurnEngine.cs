// Stand-in for the native disc-burning engine (the CMCDBurner library) that LorbeZo.MCDBControl
// (002_Callbacks/src/LorbeZo/MCDBNET2.cs) reaches through its Module1 calls. There is no disc burner
// here: the stand-in's one device (id 0) is a rewritable DVD whose medium is an image file
// ($MCDB_DISC, else MCDBNET2-disc.iso in the temp folder). It keeps the files and directories it is
// given, builds the ISO 9660 image for real with Debian's xorriso, "burns" by writing that image into
// the medium file, erases by emptying it, verifies by reading the medium back, and posts the done
// messages (1125 write, 1126 erase, 1127 smart references, 1128 verify) to the wrapper's window.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;
using System.Windows.Forms;

namespace LorbeZo
{
	internal struct CMCDBurner { public uint dwDevicesCount; public int Id; }
	internal struct HWND__ { public int unused; }
	/// <summary>The verify message word: device number in the low byte, fail reason in the high one.</summary>
	internal struct VERIFYEVENTWORD { public byte DevNumber; public byte FailReason; }

	internal static unsafe class Module1
	{
		const int WriteDone = 1125, EraseDone = 1126, SmartRefDone = 1127, VerifyDone = 1128;
		const uint DvdBlocks = 2295104; // 4.7 GB in 2048-byte blocks
		static readonly string[] Errors = { "No error", "No such device", "The disc is not blank",
			"File not found", "The image could not be built", "Operation aborted", "Verify found differences", "The device is busy" };

		class Entry { public string Dir, Name, Source; public bool IsDir; public long Size; }

		class Engine
		{
			public IntPtr Window;
			public string AuthName, AuthKey, DiscName = "", BootFile;
			public bool TestWrite, Burnproof = true, CloseTrackOnly, FinalizeDisc = true, Opc = true, Joliet = true,
				Replace = true, Udf, Sort, SmartRefs = true;
			public int PostGap, ReadSpeed, WriteSpeed, SmartSize, SmartProgress, VerSize, VerProgress;
			public uint CacheSize = 4 << 20, ErrNo, ImageBlocks, BlocksWritten;
			public volatile int State;
			public volatile bool Aborted;
			public Process Tool;
			public List<Entry> Entries = new List<Entry>();
			public Dictionary<int, IntPtr> Texts = new Dictionary<int, IntPtr>();
		}

		static readonly List<Engine> engines = new List<Engine>();
		static Engine E(CMCDBurner* m) { lock (engines) return engines[m->Id]; }
		static string Ansi(sbyte* s) { return s == null ? null : new string(s); }
		static string Uni(char* s) { return s == null ? null : new string(s); }
		static string Disc { get { return Environment.GetEnvironmentVariable("MCDB_DISC") ?? Path.Combine(Path.GetTempPath(), "MCDBNET2-disc.iso"); } }
		static long DiscLength { get { return File.Exists(Disc) ? new FileInfo(Disc).Length : 0; } }

		/// <summary>Makes a new engine that posts its done messages to the given window.</summary>
		public static CMCDBurner* NewMCDBurner(HWND__* window)
		{
			CMCDBurner* m = (CMCDBurner*)malloc((uint)sizeof(CMCDBurner));
			lock (engines) { m->Id = engines.Count; engines.Add(new Engine { Window = (IntPtr)window }); }
			m->dwDevicesCount = 1;
			return m;
		}
		public static void* malloc(uint size) { return (void*)Marshal.AllocHGlobal((int)size); }
		public static void free(void* p) { Marshal.FreeHGlobal((IntPtr)p); }

		/// <summary>Keeps one unmanaged copy per slot alive until the slot is asked for again.</summary>
		static IntPtr Keep(Engine e, int slot, IntPtr p)
		{
			IntPtr old;
			if (e.Texts.TryGetValue(slot, out old)) Marshal.FreeHGlobal(old);
			return e.Texts[slot] = p;
		}

		public static void SetAuthorizationName(CMCDBurner* m, sbyte* s) { E(m).AuthName = Ansi(s); }
		public static void SetAuthorizationKey(CMCDBurner* m, sbyte* s) { E(m).AuthKey = Ansi(s); }
		public static bool GetTestWrite(CMCDBurner* m) { return E(m).TestWrite; }
		public static void SetTestWrite(CMCDBurner* m, bool v) { E(m).TestWrite = v; }
		public static bool GetBurnproof(CMCDBurner* m) { return E(m).Burnproof; }
		public static void SetBurnproof(CMCDBurner* m, bool v) { E(m).Burnproof = v; }
		public static int GetPostGap(CMCDBurner* m) { return E(m).PostGap; }
		public static void SetPostGap(CMCDBurner* m, int v) { E(m).PostGap = v; }
		public static uint GetCacheSize(CMCDBurner* m) { return E(m).CacheSize; }
		public static void SetChacheSize(CMCDBurner* m, uint v) { E(m).CacheSize = v; }
		public static bool GetRealCloseTrackSession(CMCDBurner* m) { return E(m).CloseTrackOnly; }
		public static void SetRealCloseTrackSession(CMCDBurner* m, bool v) { E(m).CloseTrackOnly = v; }
		public static char* GetVolID(CMCDBurner* m) { Engine e = E(m); return (char*)Keep(e, 1, Marshal.StringToHGlobalUni(e.DiscName)); }
		public static void SetDiscName(CMCDBurner* m, char* s) { E(m).DiscName = Uni(s) ?? ""; }
		public static bool GetFinalize(CMCDBurner* m) { return E(m).FinalizeDisc; }
		public static void SetFinalize(CMCDBurner* m, bool v) { E(m).FinalizeDisc = v; }
		public static bool GetPerformOPC(CMCDBurner* m) { return E(m).Opc; }
		public static void SetPerformOPC(CMCDBurner* m, bool v) { E(m).Opc = v; }
		public static bool GetJolietFS(CMCDBurner* m) { return E(m).Joliet; }
		public static void SetJolietFS(CMCDBurner* m, bool v) { E(m).Joliet = v; }
		public static bool GetReplaceTheFile(CMCDBurner* m) { return E(m).Replace; }
		public static void SetReplaceTheFile(CMCDBurner* m, bool v) { E(m).Replace = v; }
		public static bool GetUDF(CMCDBurner* m) { return E(m).Udf; }
		public static void SetUDF(CMCDBurner* m, bool v) { E(m).Udf = v; }
		public static sbyte* GetMCDBVersion(CMCDBurner* m) { return (sbyte*)Keep(E(m), 2, Marshal.StringToHGlobalAnsi("stand-in 1.0 (xorriso)")); }
		public static bool InitializeMCDB(CMCDBurner* m, bool noInternalAspi, sbyte* aspiDll, uint reserved, sbyte* logFile) { return true; }
		public static void ClearAll(CMCDBurner* m) { Engine e = E(m); e.Entries.Clear(); e.BootFile = null; e.ErrNo = 0; e.ImageBlocks = 0; }
		public static void ClearAllEx(CMCDBurner* m, uint reserved, sbyte* logFile) { ClearAll(m); }

		public static short GetDevCount(CMCDBurner* m) { return (short)m->dwDevicesCount; }
		public static uint GetErrNo(CMCDBurner* m) { return E(m).ErrNo; }
		public static sbyte* GetErrString(CMCDBurner* m) { Engine e = E(m); return (sbyte*)Keep(e, 3, Marshal.StringToHGlobalAnsi(Errors[e.ErrNo])); }
		static Entry At(CMCDBurner* m, int id) { Engine e = E(m); return id >= 0 && id < e.Entries.Count ? e.Entries[id] : null; }
		public static long GetFileSize(CMCDBurner* m, int id) { Entry x = At(m, id); return x == null ? -1 : x.Size; }
		public static bool IsDir(CMCDBurner* m, int id) { Entry x = At(m, id); return x != null && x.IsDir; }
		public static char* GetFileName(CMCDBurner* m, int id) { Entry x = At(m, id); return (char*)Keep(E(m), 4, Marshal.StringToHGlobalUni(x == null ? "" : x.Name)); }
		public static uint GetFilesCount(CMCDBurner* m) { return (uint)E(m).Entries.Count(x => !x.IsDir); }
		public static uint GetDirCount(CMCDBurner* m) { return (uint)E(m).Entries.Count(x => x.IsDir); }

		public static bool VerifyDevices(uint count) { return count > 0; }
		public static bool CheckSelectedDevice(CMCDBurner* m, byte capability) { return true; }
		public static bool SelectDevice(CMCDBurner* m, byte id) { return Fail(E(m), id == 0 ? 0u : 1u); }
		public static bool SelectDeviceByLetter(CMCDBurner* m, byte letter) { return Fail(E(m), 1); }
		public static void EnableSort(CMCDBurner* m) { E(m).Sort = true; }
		public static void DisableSort(CMCDBurner* m) { E(m).Sort = false; }
		public static bool Lock(CMCDBurner* m) { return true; }
		public static bool Unlock(CMCDBurner* m) { return true; }
		public static bool UnlockDrive(CMCDBurner* m) { return true; }
		public static bool Load(CMCDBurner* m) { return true; }
		public static bool Eject(CMCDBurner* m) { return true; }
		public static bool IsErasable(CMCDBurner* m) { return true; }
		public static bool IsWritable(CMCDBurner* m) { return DiscLength == 0; }
		public static bool TestUnitReady(CMCDBurner* m) { return E(m).State == 0; }
		public static bool IsBurner(CMCDBurner* m) { return true; }
		public static int GetMaxSpeedRead(CMCDBurner* m) { return 16; }
		public static int GetMaxSpeedWrite(CMCDBurner* m) { return 16; }
		public static int GetMaxWriteSpeed(CMCDBurner* m) { return 16; }
		public static short GetSessionsOnDisc(CMCDBurner* m) { return (short)(DiscLength > 0 ? 1 : 0); }
		public static int GetState(CMCDBurner* m) { return E(m).State; }
		public static void SmartReferences(CMCDBurner* m, bool v) { E(m).SmartRefs = v; }
		/// <summary>Disc type: the stand-in's medium is always a rewritable DVD (4).</summary>
		public static byte DiscIs(CMCDBurner* m) { return 4; }
		public static uint GetTotalBlocksOnDisc(CMCDBurner* m) { return DvdBlocks; }
		public static uint GetFreeBlocksOnDisc(CMCDBurner* m) { return DvdBlocks - (uint)((DiscLength + 2047) / 2048); }
		public static uint GetHandle(CMCDBurner* m) { return E(m).BlocksWritten; }
		public static uint GetImageSize(CMCDBurner* m) { return E(m).ImageBlocks; }
		public static uint GetBlocksWritten(CMCDBurner* m) { return E(m).BlocksWritten; }
		public static int GetBurnSpeed(CMCDBurner* m) { return E(m).WriteSpeed; }
		public static int GetWriteSpeed(CMCDBurner* m) { return E(m).WriteSpeed; }
		public static int GetReadSpeed(CMCDBurner* m) { return E(m).ReadSpeed; }
		public static void SetDeviceSpeed(CMCDBurner* m, ushort read, ushort write) { Engine e = E(m); e.ReadSpeed = read; e.WriteSpeed = write; }
		public static int GetSmartRefSize(CMCDBurner* m) { return E(m).SmartSize; }
		public static int GetSmartRefProgress(CMCDBurner* m) { return E(m).SmartProgress; }
		public static int GetVerSize(CMCDBurner* m) { return E(m).VerSize; }
		public static int GetVerProgress(CMCDBurner* m) { return E(m).VerProgress; }
		public static uint GetDeviceBufferSize(CMCDBurner* m) { return E(m).CacheSize; }
		public static uint GetDeviceBufferPos(CMCDBurner* m) { return 0; }

		public static void AbortOperation(CMCDBurner* m)
		{
			Engine e = E(m);
			e.Aborted = true;
			try { if (e.Tool != null && !e.Tool.HasExited) e.Tool.Kill(); } catch (InvalidOperationException) { }
		}
		public static bool BootImage(CMCDBurner* m, sbyte* path)
		{
			Engine e = E(m);
			e.BootFile = File.Exists(Ansi(path)) ? Ansi(path) : null;
			return Fail(e, e.BootFile != null ? 0u : 3u);
		}

		// ---- the file tree ----

		static string DiscDir(string path) { return "/" + (path ?? "").Replace('\\', '/').Trim('/'); }
		static string Full(Entry x) { return (x.Dir == "/" ? "" : x.Dir) + "/" + x.Name; }
		static int Add(Engine e, Entry x)
		{
			int at = e.Entries.FindIndex(y => string.Equals(Full(y), Full(x), StringComparison.OrdinalIgnoreCase));
			if (at < 0) { e.Entries.Add(x); return e.Entries.Count - 1; }
			if (e.Replace || e.Entries[at].IsDir) e.Entries[at] = x;
			return at;
		}
		static int AddFile(Engine e, string dir, string source, string name)
		{
			if (!File.Exists(source)) { e.ErrNo = 3; return -1; }
			return Add(e, new Entry { Dir = DiscDir(dir), Name = name, Source = source, Size = new FileInfo(source).Length });
		}
		public static int InsertFile(CMCDBurner* m, char* path, char* file) { return AddFile(E(m), Uni(path), Uni(file), Path.GetFileName(Uni(file))); }
		public static int InsertFileWithName(CMCDBurner* m, char* path, char* file, char* longName, char* shortName) { return AddFile(E(m), Uni(path), Uni(file), Uni(longName)); }
		public static int CreateDir(CMCDBurner* m, char* path, char* name) { return Add(E(m), new Entry { Dir = DiscDir(Uni(path)), Name = Uni(name), IsDir = true }); }
		/// <summary>Adds the files of a folder that fit the pattern (and, recursively, its subfolders); with
		/// SavePath the folder itself is made under the destination. Returns the number of files added.</summary>
		public static int InsertDir(CMCDBurner* m, char* dest, char* files, char* specs, bool recursive, bool savePath)
		{
			Engine e = E(m);
			string from = Uni(files), spec = Uni(specs), to = DiscDir(Uni(dest));
			if (!Directory.Exists(from)) { e.ErrNo = 3; return 0; }
			if (savePath) { Add(e, new Entry { Dir = to, Name = new DirectoryInfo(from).Name, IsDir = true }); to = DiscDir(to + "/" + new DirectoryInfo(from).Name); }
			int n = 0;
			foreach (string f in Directory.GetFiles(from, spec == "*.*" || string.IsNullOrEmpty(spec) ? "*" : spec))
				if (AddFile(e, to, f, Path.GetFileName(f)) >= 0) n++;
			if (recursive)
				foreach (string d in Directory.GetDirectories(from))
				{
					Add(e, new Entry { Dir = to, Name = Path.GetFileName(d), IsDir = true });
					fixed (char* pd = DiscDir(to + "/" + Path.GetFileName(d)), pf = d, ps = spec)
						n += InsertDir(m, pd, pf, ps, true, false);
				}
			return n;
		}
		/// <summary>Adds a second name on the disc for a file already given, pointing at the same data.</summary>
		public static int CreateSmartReference(CMCDBurner* m, char* referenceTo, char* dir, char* longName, char* shortName)
		{
			Engine e = E(m);
			string target = DiscDir(Uni(referenceTo));
			Entry x = e.Entries.FirstOrDefault(y => !y.IsDir && string.Equals(Full(y), target, StringComparison.OrdinalIgnoreCase));
			if (x == null) { e.ErrNo = 3; return -1; }
			return Add(e, new Entry { Dir = DiscDir(Uni(dir)), Name = Uni(longName), Source = x.Source, Size = x.Size });
		}

		// ---- jobs ----

		static bool Fail(Engine e, uint err) { e.ErrNo = err; return err == 0; }

		/// <summary>Runs xorriso; true when it exits with 0. Its standard output is returned in output.</summary>
		static bool Xorriso(Engine e, string args, out string output)
		{
			ProcessStartInfo si = new ProcessStartInfo("xorriso", args) { UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true };
			using (Process p = Process.Start(si))
			{
				e.Tool = p;
				p.ErrorDataReceived += delegate { };
				p.BeginErrorReadLine();
				output = p.StandardOutput.ReadToEnd();
				p.WaitForExit();
				e.Tool = null;
				return p.ExitCode == 0 && !e.Aborted;
			}
		}

		static string Quote(string s) { return "\"" + s.Replace("\\", "\\\\").Replace("\"", "\\\"") + "\""; }

		/// <summary>The mkisofs arguments for the kept tree, through a graft-point list file.</summary>
		static string IsoArgs(Engine e, string list, string empty)
		{
			using (StreamWriter w = new StreamWriter(list, false, new UTF8Encoding(false)))
			{
				foreach (Entry x in e.Entries)
					w.WriteLine(Full(x).Replace("\\", "\\\\").Replace("=", "\\=") + "=" + (x.IsDir ? empty : x.Source.Replace("\\", "\\\\").Replace("=", "\\=")));
				if (e.BootFile != null) w.WriteLine("/boot.img=" + e.BootFile.Replace("\\", "\\\\").Replace("=", "\\="));
			}
			string args = "-as mkisofs -r -graft-points -path-list " + Quote(list) + " -V " + Quote(e.DiscName);
			if (e.Joliet) args += " -J";
			if (e.BootFile != null) args += " -b boot.img -no-emul-boot -boot-load-size 4 -hide boot.img -hide-joliet boot.img";
			return args;
		}

		static bool BuildIso(Engine e, string target)
		{
			string list = Path.GetTempFileName(), empty = list + ".d", output;
			Directory.CreateDirectory(empty);
			try
			{
				File.Delete(target);
				if (!Xorriso(e, IsoArgs(e, list, empty) + " -o " + Quote(target), out output)) return Fail(e, e.Aborted ? 5u : 4u);
				e.BlocksWritten = e.ImageBlocks = (uint)(new FileInfo(target).Length / 2048);
				return true;
			}
			finally { File.Delete(list); Directory.Delete(empty); }
		}

		/// <summary>Runs a job on its own thread and posts msg to the window when it ends: device id and
		/// failure flag, or what post makes of the result.</summary>
		static bool Start(CMCDBurner* m, int msg, Func<Engine, bool> job, Func<bool, Engine, IntPtr[]> post = null)
		{
			Engine e = E(m);
			if (e.State != 0) return Fail(e, 7);
			e.State = 1; e.Aborted = false; e.ErrNo = 0; e.BlocksWritten = 0;
			new Thread(() =>
			{
				bool ok = false;
				try { ok = job(e); } catch (Exception) { Fail(e, 4); }
				e.State = 0;
				IntPtr[] wl = post != null ? post(ok, e) : new[] { IntPtr.Zero, (IntPtr)(ok ? 0 : 1) };
				Post(e.Window, msg, wl[0], wl[1]);
			}) { IsBackground = true }.Start();
			return true;
		}

		static readonly MethodInfo wndProc = typeof(Control).GetMethod("WndProc", BindingFlags.Instance | BindingFlags.NonPublic);
		/// <summary>PostMessage: the message reaches the window's WndProc on the window's own thread.</summary>
		static void Post(IntPtr window, int msg, IntPtr wParam, IntPtr lParam)
		{
			Control c = Control.FromHandle(window);
			if (c == null || c.IsDisposed) return;
			Message message = Message.Create(window, msg, wParam, lParam);
			c.BeginInvoke((MethodInvoker)delegate { wndProc.Invoke(c, new object[] { message }); });
		}

		/// <summary>Image size in blocks of the kept tree, without writing it.</summary>
		public static uint Prepare(CMCDBurner* m)
		{
			Engine e = E(m);
			string list = Path.GetTempFileName(), empty = list + ".d", output;
			Directory.CreateDirectory(empty);
			try
			{
				uint blocks;
				if (Xorriso(e, IsoArgs(e, list, empty) + " -print-size", out output) && uint.TryParse(output.Trim(), out blocks)) e.ImageBlocks = blocks;
				else Fail(e, 4);
				return e.ImageBlocks;
			}
			finally { File.Delete(list); Directory.Delete(empty); }
		}

		/// <summary>Writes the tree to the medium; a test write builds it and throws it away.</summary>
		public static bool Burn(CMCDBurner* m, int reserved1, int reserved2)
		{
			return Start(m, WriteDone, e =>
			{
				if (DiscLength > 0) return Fail(e, 2);
				string to = e.TestWrite ? Path.GetTempFileName() : Disc;
				try { return BuildIso(e, to); }
				finally { if (e.TestWrite) File.Delete(to); }
			});
		}
		public static bool BuildISOImage(CMCDBurner* m, sbyte* isoFile, int reserved1, int reserved2)
		{
			string to = Ansi(isoFile);
			return Start(m, WriteDone, e => BuildIso(e, to));
		}
		/// <summary>Copies an image file onto the medium block by block.</summary>
		public static bool BurnISOImage(CMCDBurner* m, sbyte* isoFile, int reserved1, int reserved2)
		{
			string from = Ansi(isoFile);
			return Start(m, WriteDone, e =>
			{
				if (!File.Exists(from)) return Fail(e, 3);
				if (DiscLength > 0) return Fail(e, 2);
				e.ImageBlocks = (uint)((new FileInfo(from).Length + 2047) / 2048);
				using (Stream src = File.OpenRead(from))
				using (Stream dst = e.TestWrite ? Stream.Null : File.Create(Disc))
				{
					byte[] block = new byte[2048];
					int n;
					while ((n = src.Read(block, 0, block.Length)) > 0)
					{
						if (e.Aborted) return Fail(e, 5);
						dst.Write(block, 0, n);
						e.BlocksWritten++;
					}
				}
				return true;
			});
		}
		/// <summary>Empties the medium; a full erase overwrites it with zeros first.</summary>
		public static bool EraseDisc(CMCDBurner* m, bool quick, int reserved1, int reserved2)
		{
			return Start(m, EraseDone, e =>
			{
				if (!quick && File.Exists(Disc))
					using (FileStream s = File.OpenWrite(Disc)) s.Write(new byte[s.Length], 0, (int)s.Length);
				File.WriteAllBytes(Disc, new byte[0]);
				return true;
			});
		}
		/// <summary>Finds files of equal content: each further copy becomes a reference to the first, and
		/// the bytes so saved are posted.</summary>
		public static bool GenerateSmartReferences(CMCDBurner* m, int reserved1, int reserved2)
		{
			return Start(m, SmartRefDone, e =>
			{
				List<Entry> files = e.Entries.Where(x => !x.IsDir).ToList();
				e.SmartSize = files.Count; e.SmartProgress = 0;
				Dictionary<string, string> seen = new Dictionary<string, string>();
				long saved = 0;
				using (System.Security.Cryptography.SHA1 sha = System.Security.Cryptography.SHA1.Create())
					foreach (Entry x in files)
					{
						if (e.Aborted) return Fail(e, 5);
						string key = x.Size + ":" + Convert.ToBase64String(sha.ComputeHash(File.ReadAllBytes(x.Source)));
						string first;
						if (e.SmartRefs && seen.TryGetValue(key, out first)) { x.Source = first; saved += x.Size; }
						else seen[key] = x.Source;
						e.SmartProgress++;
					}
				e.SmartSize = (int)saved;
				return true;
			}, (ok, e) => new[] { (IntPtr)(ok ? 0 : 1), (IntPtr)(ok ? e.SmartSize : 0) });
		}
		/// <summary>Reads the medium back and compares each kept file with its source; posts one verify
		/// message per file that differs (or per file, when asked) and a closing one with file id -1.</summary>
		public static bool VerifyDisc(CMCDBurner* m, bool stopOnMismatch, bool fireOnAllFiles, int reserved1, int reserved2)
		{
			return Start(m, VerifyDone, e =>
			{
				string dir = Path.GetTempFileName(), output;
				File.Delete(dir);
				try
				{
					if (!Xorriso(e, "-osirrox on -indev " + Quote(Disc) + " -extract / " + Quote(dir), out output)) return Fail(e, 6);
					e.VerSize = e.Entries.Count; e.VerProgress = 0;
					bool allOk = true;
					for (int id = 0; id < e.Entries.Count; id++, e.VerProgress++)
					{
						Entry x = e.Entries[id];
						if (x.IsDir) continue;
						string copy = dir + Full(x);
						bool same = File.Exists(copy) && File.ReadAllBytes(copy).SequenceEqual(File.ReadAllBytes(x.Source));
						if (!same || fireOnAllFiles) Post(e.Window, VerifyDone, (IntPtr)(same ? 0 : 0x100), (IntPtr)id);
						allOk &= same;
						if (!same && stopOnMismatch) break;
					}
					return allOk || Fail(e, 6);
				}
				finally
				{
					if (Directory.Exists(dir)) { Process.Start("chmod", "-R u+w " + Quote(dir)).WaitForExit(); Directory.Delete(dir, true); }
				}
			}, (ok, e) => new[] { (IntPtr)(ok ? 0 : 0x100), (IntPtr)(-1) });
		}
		/// <summary>Copies the medium's files into a folder; returns 0, or the error number.</summary>
		public static uint ImportSession(CMCDBurner* m, byte session, char* destinationDir)
		{
			Engine e = E(m);
			string output;
			if (session != 1 || DiscLength == 0) return e.ErrNo = 1;
			return Xorriso(e, "-osirrox on -indev " + Quote(Disc) + " -extract / " + Quote(Uni(destinationDir)), out output) ? 0 : e.ErrNo = 4;
		}
		/// <summary>The volume label of the medium in the device (empty for a blank disc).</summary>
		public static char* ReadVolumeLabel(CMCDBurner* m, byte device)
		{
			string label = "";
			if (device == 0 && DiscLength >= 32768 + 72)
				using (FileStream s = File.OpenRead(Disc))
				{
					byte[] pvd = new byte[72];
					s.Seek(32768, SeekOrigin.Begin);
					s.Read(pvd, 0, pvd.Length);
					label = Encoding.ASCII.GetString(pvd, 40, 32).TrimEnd(' ', '\0');
				}
			return (char*)Keep(E(m), 5, Marshal.StringToHGlobalUni(label));
		}
	}
}

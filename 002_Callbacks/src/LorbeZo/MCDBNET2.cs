/*
 * Exposes a native disc-burning engine, held as a pointer and driven through Module1 calls, as a
 * WinForms Component whose properties and methods pass straight through to that engine. A hidden
 * nested UserControl supplies the window handle the engine is created with, and it receives the
 * engine's completion window messages. It turns those messages into calls to the public Fire
 * methods, which raise the .NET events. Order matters at construction: the message control must
 * publish its handle into the Handle field before NewMCDBurner runs. Managed strings are copied
 * into unmanaged ANSI or UTF-16 buffers before being handed to the engine.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace LorbeZo
{
	/// <summary>
	/// Raised for write and erase completion with the device id; Failed is marshaled as a one-byte
	/// bool.
	/// </summary>
	public delegate void DoneEvent(Int32 DeviceId, [MarshalAs(UnmanagedType.U1)]bool Failed);
	/// <summary>
	/// Raised when smart reference generation ends; SavedBytes comes from the message's LParam,
	/// widened from a 32-bit value.
	/// </summary>
	public delegate void SmartReferencesGenDoneEvent([MarshalAs(UnmanagedType.U1)]bool Failed, Int64 SavedBytes);
	/// <summary>
	/// Raised per verify completion message with the device and file id unpacked from that message.
	/// </summary>
	public delegate void VerifyDoneEvent(Int32 DeviceId, Int32 FileId, [MarshalAs(UnmanagedType.U1)]bool Failed);

	public class MCDBControl : Component
	{
		/// <summary>
		/// Managed copy returned by the AuthorizationName getter; the engine is never asked for it.
		/// </summary>
		private string m_AuthName;
		private string m_AuthKey;
		/// <summary>
		/// Native engine instance created in the constructor; nearly every Module1 call takes it as
		/// its first argument.
		/// </summary>
		private unsafe CMCDBurner* mcdb;
		/// <summary>
		/// Window handle of msgControl, filled in by SetMCDBControl and then handed to NewMCDBurner
		/// so the engine knows where to post messages.
		/// </summary>
		private unsafe HWND__* Handle;

		/// <summary>
		/// Invisible control that owns a real window, so it can receive the engine's posted
		/// messages and forward them to the owning MCDBControl.
		/// </summary>
		class MsgControl : UserControl
		{
			private MCDBControl mcdb;
			/// <summary>
			/// Unmanaged scratch struct allocated in SetMCDBControl, used to split a verify message
			/// word into its fields, and released by DestroyStructures.
			/// </summary>
			unsafe private VERIFYEVENTWORD* vew;

			/// <summary>
			/// Nulls the pointer after freeing it, so a repeated call does nothing.
			/// </summary>
			unsafe private void DestroyStructures()
			{
				if (vew != null)
				{
					Module1.free(vew);
					vew = null;
				}
			}
			/// <summary>
			/// Reading this.Handle makes WinForms create the window if it does not exist yet, so
			/// the outer control gets a usable handle; vew is allocated here, so WndProc needs this
			/// call to have run first.
			/// </summary>
			unsafe public void SetMCDBControl(MCDBControl TheMCDB)
			{
				this.mcdb = TheMCDB;
				this.mcdb.Handle = (HWND__*)this.Handle.ToInt32();
				vew = (VERIFYEVENTWORD*)Module1.malloc((uint)sizeof(VERIFYEVENTWORD));
			}

			/// <summary>
			/// Messages not listed fall through, and every message, handled or not, still reaches
			/// base.WndProc for default processing.
			/// </summary>
			protected override unsafe void WndProc(ref Message m)
			{
				switch (m.Msg)
				{
					case 1125: // WRITT_DONE_WM
						// WParam carries the device id and any nonzero LParam means the operation
						// failed.
						mcdb.FireWriteDone(m.WParam.ToInt32(), m.LParam.ToInt32() != 0);
						break;
					case 1126: // EREASE_DONE_WM
						mcdb.FireEraseDone(m.WParam.ToInt32(), m.LParam.ToInt32() != 0);
						break;
					case 1127: // GEN_SMART_REF_DONE_WM
						// The order is reversed here: WParam is the failure flag and LParam is the
						// saved byte count.
						mcdb.FireOnSmartReferencesGenDone(m.WParam.ToInt32() != 0, m.LParam.ToInt32());
						break;
					// WParam's low 16 bits are written into vew so its DevNumber and FailReason
					// fields can be read out; LParam carries the file id, and any nonzero
					// FailReason is reported as a failure.
					case 1128: // VERIFY_DONE_WM
						*(Int16*)vew = (Int16)m.WParam.ToInt32();
						mcdb.FireVerifyDone(vew->DevNumber, m.LParam.ToInt32(), vew->FailReason != 0);
						break;
				} // end switch

				base.WndProc(ref m);
			}
			/// <summary>
			/// When disposing, the scratch struct is freed and base.Dispose(true) runs in the
			/// finally block, so the base cleanup happens even if freeing throws; the early return
			/// keeps base.Dispose(false) from running as well.
			/// </summary>
			protected override void Dispose([MarshalAs(UnmanagedType.U1)] bool m)
			{
				if (m)
				{
					try
					{
						DestroyStructures();
						return;
					}
					finally
					{
						base.Dispose(true);
					}
				}
				base.Dispose(false);
			}
		} // end MsgControl

		/// <summary>
		/// Owned by this component and disposed from Dispose(true).
		/// </summary>
		private readonly MCDBControl.MsgControl msgControl;

		/// <summary>
		/// Makes the message window first, so that the native engine is made with its handle.
		/// </summary>
		public unsafe MCDBControl()
		{
			msgControl = new MsgControl();
			msgControl.SetMCDBControl(this);
			// Handle here is the field filled by SetMCDBControl, not a control handle; creating
			// the engine before that call would pass it null.
			mcdb = Module1.NewMCDBurner(Handle);
		}

		public unsafe string AuthorizationName { get { return m_AuthName; } 
			set {
				// StringToHGlobalAnsi gives a zero pointer for a null string, so null is not sent
				// to the engine, yet m_AuthName is still set to null and the getter then disagrees
				// with the engine.
				sbyte* str = (sbyte*)(void*)Marshal.StringToHGlobalAnsi(value);
				if (str != null)
					Module1.SetAuthorizationName(mcdb, str);
				m_AuthName = value;
			}
		}
		public unsafe string AuthorizationKey { get { return m_AuthKey; }
			set {
				// Same pattern as AuthorizationName: a null key skips the engine call but still
				// replaces the managed copy.
				sbyte* str = (sbyte*)(void*)Marshal.StringToHGlobalAnsi(value);
				if (str != null)
					Module1.SetAuthorizationKey(mcdb, str);
				m_AuthKey = value;
			}
		}
		/// <summary>
		/// Boolean options like this one keep no managed copy; each get and set goes to the engine,
		/// with U1 marshaling the return as one byte.
		/// </summary>
		public unsafe bool TestWrite
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get { return Module1.GetTestWrite(mcdb); }
			set { Module1.SetTestWrite(mcdb, value); }
		}
		public unsafe bool BurnProof
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get { return Module1.GetBurnproof(mcdb); }
			set { Module1.SetBurnproof(mcdb, value); }
		}
		public unsafe int PostGapSize
		{
			get { return Module1.GetPostGap(mcdb); }
			// Values outside 0..2097152 are replaced with 0 rather than rejected: -5 and 3000000
			// both store 0, while 2097152 is accepted as given.
			set 
			{
				// Check bounds
				if (value < 0 || value > 2097152)
					value = 0;
				Module1.SetPostGap(mcdb, value);
			}
		}
		public unsafe int CacheSize
		{
			get { return (int)Module1.GetCacheSize(mcdb); }
			// The int is cast to uint unchecked, so a negative size such as -1 reaches the engine
			// as 4294967295.
			set { Module1.SetChacheSize(mcdb, (uint)value); }
		}
		public unsafe bool PerformCloseTrackOnly
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get { return Module1.GetRealCloseTrackSession(mcdb); }
			set { Module1.SetRealCloseTrackSession(mcdb, value); }
		}
		public unsafe string VolumeID
		{
			// The engine returns a UTF-16 string pointer; the setter, by contrast, sends its
			// converted buffer through SetDiscName.
			get { return Marshal.PtrToStringUni((IntPtr)(void*)Module1.GetVolID(mcdb)); }
			set 
			{
				char* name = (char*)(void*)Marshal.StringToHGlobalUni(value);
				Module1.SetDiscName(mcdb, name);
			}
		}
		public unsafe bool FinalizeDisc
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get { return Module1.GetFinalize(mcdb); }
			set { Module1.SetFinalize(mcdb, value); }
		}
		public unsafe bool PerformOPC
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get { return Module1.GetPerformOPC(mcdb); }
			set { Module1.SetPerformOPC(mcdb, value); }
		}
		public unsafe bool JolietFS
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get { return Module1.GetJolietFS(mcdb); }
			set { Module1.SetJolietFS(mcdb, value); }
		}
		public unsafe bool ReplaceFile
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get { return Module1.GetReplaceTheFile(mcdb); }
			set { Module1.SetReplaceTheFile(mcdb, value); }
		}
		public unsafe bool UDFBridge
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get { return Module1.GetUDF(mcdb); }
			set { Module1.SetUDF(mcdb, value); }
		}
		public unsafe string MCDBVersion
		{
			// The engine reports its version as an ANSI string; the setter is empty, so
			// assignments change nothing.
			get { return Marshal.PtrToStringAnsi((IntPtr)(void*)Module1.GetMCDBVersion(mcdb) ); }
			set { }
		}

		public event DoneEvent OnEraseDone;
		/// <summary>
		/// The handler is copied to a local before the null check, so an unsubscribe between check
		/// and call cannot lead to invoking null; the other raise methods follow the same pattern.
		/// </summary>
		protected void raise_OnEraseDone(Int32 value0, [MarshalAs(UnmanagedType.U1)]bool value1)
		{
			DoneEvent doneEvent = this.OnEraseDone;
			if (doneEvent != null)
			{
				doneEvent(value0, value1);
			}
		}
		public event DoneEvent OnWriteDone;
		protected void raise_OnWriteDone(Int32 value0, [MarshalAs(UnmanagedType.U1)]bool value1)
		{
			DoneEvent doneEvent = this.OnWriteDone;
			if (doneEvent != null)
			{
				doneEvent(value0, value1);
			}
		}
		public event SmartReferencesGenDoneEvent OnSmartReferencesGenDone;
		protected void raise_OnSmartReferencesGenDone([MarshalAs(UnmanagedType.U1)]bool value0, Int64 value1)
		{
			SmartReferencesGenDoneEvent doneEvent = this.OnSmartReferencesGenDone;
			if (doneEvent != null)
			{
				doneEvent(value0, value1);
			}
		}
		public event VerifyDoneEvent OnVerifyDone;
		protected void raise_OnVerifyDone(Int32 value0, Int32 value1, [MarshalAs(UnmanagedType.U1)]bool value2)
		{
			VerifyDoneEvent doneEvent = this.OnVerifyDone;
			if (doneEvent != null)
			{
				doneEvent(value0, value1, value2);
			}
		}

		/// <summary>
		/// Called from MsgControl.WndProc, so handlers run on the thread that owns the message
		/// window.
		/// </summary>
		public void FireEraseDone(Int32 DeviceId, [MarshalAs(UnmanagedType.U1)] bool Failed)
		{
			this.raise_OnEraseDone(DeviceId, Failed);
		}

		public void FireWriteDone(Int32 DeviceId, [MarshalAs(UnmanagedType.U1)] bool Failed)
		{
			this.raise_OnWriteDone(DeviceId, Failed);
		}

		public void FireVerifyDone(Int32 DeviceId, Int32 FileId, [MarshalAs(UnmanagedType.U1)] bool Failed)
		{
			this.raise_OnVerifyDone(DeviceId, FileId, Failed);
		}

		public void FireOnSmartReferencesGenDone([MarshalAs(UnmanagedType.U1)] bool Failed, Int64 SavedBytes)
		{
			this.raise_OnSmartReferencesGenDone(Failed, SavedBytes);
		}

		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool InitializeASPI(
			[MarshalAs(UnmanagedType.U1)] bool NoInternalASPI,
			string wnASPIDLLPath,
			int Reserved1,
			string Reserved2)
		{
			// An empty path becomes a pointer to an empty ANSI string, while a null path becomes a
			// zero pointer; Reserved1 is reinterpreted as unsigned.
			sbyte* ASPIDLL = (sbyte*)Marshal.StringToHGlobalAnsi(wnASPIDLLPath);
			sbyte* LogFile = (sbyte*)Marshal.StringToHGlobalAnsi(Reserved2);
			return Module1.InitializeMCDB(mcdb, NoInternalASPI, ASPIDLL, (UInt32)Reserved1, LogFile);
		}

		[return: MarshalAs(UnmanagedType.U1)]
		public bool InitializeASPI()
		{
			// Fixed defaults: internal ASPI allowed, an empty DLL path, zero for Reserved1 and a
			// fixed log file path.
			return InitializeASPI(false, "", 0, @"c:\mcdbn.log");
		}

		public unsafe void ClearAll()
		{
			Module1.ClearAll(mcdb);
		}
		
		public unsafe void ClearAllEx(int Reserved1, string Reserved2)
		{
			// Reserved2 is passed as an ANSI string, and Reserved1 is reinterpreted as unsigned,
			// as in InitializeASPI.
			sbyte* LogFile = (sbyte*)Marshal.StringToHGlobalAnsi(Reserved2);
			Module1.ClearAllEx(mcdb, (UInt32)Reserved1, LogFile);
		}

		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool EraseDisc([MarshalAs(UnmanagedType.U1)] bool Quick)
		{
			// The bool is only the engine's immediate answer; OnEraseDone is raised later, from
			// the erase-done window message.
			return Module1.EraseDisc(mcdb, Quick, 0, 0);
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool GenerateSmartReferences()
		{
			return Module1.GenerateSmartReferences(mcdb, 0, 0);
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool Burn()
		{
			// The final outcome arrives separately through OnWriteDone when the write-done message
			// is received.
			return Module1.Burn(mcdb, 0, 0);
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool VerifyDisc(
			[MarshalAs(UnmanagedType.U1)] bool StopOnMismatch,
			[MarshalAs(UnmanagedType.U1)] bool FireVerifyEventOnAllFiles)
		{
			// Per-file results arrive as OnVerifyDone events decoded from verify-done messages.
			return Module1.VerifyDisc(mcdb, StopOnMismatch, FireVerifyEventOnAllFiles, 0, 0);
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool BurnISOImage(string ISOFileName)
		{
			sbyte* ISOFile = (sbyte*)Marshal.StringToHGlobalAnsi(ISOFileName);
			return Module1.BurnISOImage(mcdb, ISOFile, 0, 0);
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool BuildISOImage(string ISOFileName)
		{
			sbyte* ISOFile = (sbyte*)Marshal.StringToHGlobalAnsi(ISOFileName);
			return Module1.BuildISOImage(mcdb, ISOFile, 0, 0);
		}
		public unsafe Int16 DeviceCount()
		{
			return Module1.GetDevCount(mcdb);
		}
		public unsafe Int32 ErrorNumber()
		{
			return (Int32)Module1.GetErrNo(mcdb);
		}
		public unsafe string ErrorString()
		{
			// The engine's error text is read as ANSI, whereas file names and volume labels are
			// read as UTF-16.
			return Marshal.PtrToStringAnsi((IntPtr)(void*)Module1.GetErrString(mcdb));
		}
		public unsafe string FileName(int FileId)
		{
			return Marshal.PtrToStringUni((IntPtr)(void*)Module1.GetFileName(mcdb, FileId));
		}
		public unsafe string ReadVolumeLabelOfDisc(int DeviceId)
		{
			// Ids above 255 wrap in the byte cast.
			return Marshal.PtrToStringUni((IntPtr)(void*)Module1.ReadVolumeLabel(mcdb, (byte)DeviceId));
		}
		public unsafe Int64 FileSize(int FileId)
		{
			return Module1.GetFileSize(mcdb, FileId);
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool IsDirectory(int FileId)
		{
			return Module1.IsDir(mcdb, FileId);
		}
		public unsafe Int32 FilesCount()
		{
			return (Int32)Module1.GetFilesCount(mcdb);
		}
		public unsafe Int32 DirsCount()
		{
			return (Int32)Module1.GetDirCount(mcdb);
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool SelectDevice(int Id)
		{
			// The engine's device count field is read straight through the pointer; when
			// VerifyDevices rejects it, CheckSelectedDevice is called and its result ignored
			// before selecting. Id is narrowed to a byte, so 257 selects device 1.
			if (Module1.VerifyDevices(mcdb->dwDevicesCount) == false)
			{
				Module1.CheckSelectedDevice(mcdb, 77);
			}
			return Module1.SelectDevice(mcdb, (byte)Id);
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool SelectDeviceByLetter(byte DriveLetter)
		{
			// Same pre-check as SelectDevice, then selection by drive letter byte.
			if (Module1.VerifyDevices(mcdb->dwDevicesCount) == false)
			{
				Module1.CheckSelectedDevice(mcdb, 77);
			}
			return Module1.SelectDeviceByLetter(mcdb, DriveLetter);
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool DeviceCan(byte cId)
		{
			// Uses the same engine check that SelectDevice calls, but with a caller-chosen id and
			// returning its result.
			return Module1.CheckSelectedDevice(mcdb, cId);
		}
		public unsafe void EnableSorting()
		{
			Module1.EnableSort(mcdb);
		}
		public unsafe void DisableSorting()
		{
			Module1.DisableSort(mcdb);
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool LockMedium()
		{
			return Module1.Lock(mcdb);
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool UnlockMedium()
		{
			return Module1.Unlock(mcdb);
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool UnlockDrive()
		{
			return Module1.UnlockDrive(mcdb);
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool LoadMedium()
		{
			return Module1.Load(mcdb);
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool EjectMedium()
		{
			return Module1.Eject(mcdb);
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool Erasable()
		{
			return Module1.IsErasable(mcdb);
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool Writable()
		{
			return Module1.IsWritable(mcdb);
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool TestUnitReady()
		{
			return Module1.TestUnitReady(mcdb);
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool DeviceIsBurner()
		{
			return Module1.IsBurner(mcdb);
		}
		public unsafe Int32 DeviceMaxReadSpeed()
		{
			return Module1.GetMaxSpeedRead(mcdb);
		}
		public unsafe Int32 DeviceMaxWriteSpeed()
		{
			return Module1.GetMaxSpeedWrite(mcdb);
		}
		public unsafe Int32 MaxWriteSpeed()
		{
			return Module1.GetMaxWriteSpeed(mcdb);
		}
		public unsafe Int16 SessionsOnDisc()
		{
			return Module1.GetSessionsOnDisc(mcdb);
		}
		public unsafe Int32 State()
		{
			return Module1.GetState(mcdb);
		}
		public unsafe void DisableSmartReference([MarshalAs(UnmanagedType.U1)] bool SmartReferences)
		{
			Module1.SmartReferences(mcdb, SmartReferences);
		}
		public unsafe Int32 ImportSession(int SessionNo, string DestinationDir)
		{
			char* dir = (char*)Marshal.StringToHGlobalUni(DestinationDir);
			// SessionNo is narrowed to a byte, so 300 becomes 44.
			return (Int32)Module1.ImportSession(mcdb, (byte)SessionNo, dir);
		}
		public unsafe Int32 Prepare()
		{
			return (Int32)Module1.Prepare(mcdb);
		}
		public unsafe byte DiscIs()
		{
			return Module1.DiscIs(mcdb);
		}
		public unsafe Int32 FreeBlocksOnDisc()
		{
			return (Int32)Module1.GetFreeBlocksOnDisc(mcdb);
		}
		public unsafe Int32 TotalBlocksOnDisc()
		{
			return (Int32)Module1.GetTotalBlocksOnDisc(mcdb);
		}
		public unsafe void AbortOperation()
		{
			Module1.AbortOperation(mcdb);
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool BootImage(string Path)
		{
			sbyte* BootPath = (sbyte*)Marshal.StringToHGlobalAnsi(Path);
			return Module1.BootImage(mcdb, BootPath);
		}
		public unsafe Int32 CreateSmartReference(string ReferenceToFile,
			string DestinationDir,
			string LongFileName,
			string ShortFileName)
		{
			char* ReferencesToFile = (char*)Marshal.StringToHGlobalUni(ReferenceToFile);
			char* Dir = (char*)Marshal.StringToHGlobalUni(DestinationDir);
			char* LongFileNameOnDisc = (char*)Marshal.StringToHGlobalUni(LongFileName);
			char* ShortFileNameOnDisc = (char*)Marshal.StringToHGlobalUni(ShortFileName);
			return Module1.CreateSmartReference(mcdb, 
				ReferencesToFile, 
				Dir, 
				LongFileNameOnDisc, 
				ShortFileNameOnDisc);
		}
		public unsafe Int32 InsertFile(string Path, string FileName)
		{
			char* path = (char*)Marshal.StringToHGlobalUni(Path);
			char* name = (char*)Marshal.StringToHGlobalUni(FileName);
			// Both strings go to the engine as UTF-16; the returned Int32 is passed back
			// unchanged.
			return Module1.InsertFile(mcdb, path, name);
		}
		public unsafe Int32 CreateDir(string Path, string DirName)
		{
			char* path = (char*)Marshal.StringToHGlobalUni(Path);
			char* name = (char*)Marshal.StringToHGlobalUni(DirName);
			return Module1.CreateDir(mcdb, path, name);
		}
		public unsafe Int32 InsertFileWithName(string Path,
			string FileName,
			string LongNameOnDisc,
			string ShortNameOnDisc)
		{
			// The buffers are created in a different order from the argument list, but each is
			// passed to its matching parameter, so the order of creation does not affect the call.
			char* name = (char*)Marshal.StringToHGlobalUni(FileName);
			char* path = (char*)Marshal.StringToHGlobalUni(Path);
			char* longName = (char*)Marshal.StringToHGlobalUni(LongNameOnDisc);
			char* shortName = (char*)Marshal.StringToHGlobalUni(ShortNameOnDisc);
			return Module1.InsertFileWithName(mcdb, path, name, longName, shortName);
		}
		public unsafe Int32 InsertDir(string DestinationPath,
			string FilesPath,
			string FilesSpecs,
			[MarshalAs(UnmanagedType.U1)] bool Recursive,
			[MarshalAs(UnmanagedType.U1)] bool SavePath)
		{
			char* dest = (char*)Marshal.StringToHGlobalUni(DestinationPath);
			char* files = (char*)Marshal.StringToHGlobalUni(FilesPath);
			char* specs = (char*)Marshal.StringToHGlobalUni(FilesSpecs);
			// Recursive and SavePath go to the engine as one-byte bools alongside three UTF-16
			// strings.
			return Module1.InsertDir(mcdb, dest, files, specs, Recursive, SavePath);
		}
		public unsafe Int32 CachePosition()
		{
			return (Int32)Module1.GetHandle(mcdb);
		}
		public unsafe Int32 ImageSize()
		{
			return (Int32)Module1.GetImageSize(mcdb);
		}
		public unsafe Int32 BlocksWritten()
		{
			return (Int32)Module1.GetBlocksWritten(mcdb);
		}
		public unsafe Int32 DeviceOperationSpeed()
		{
			return Module1.GetBurnSpeed(mcdb);
		}
		public unsafe Int32 WriteSpeed()
		{
			return Module1.GetWriteSpeed(mcdb);
		}
		public unsafe Int32 ReadSpeed()
		{
			return Module1.GetReadSpeed(mcdb);
		}
		public unsafe void DeviceSpeed(Int32 ReadSpeed, Int32 WriteSpeed)
		{
			// Both speeds are narrowed to ushort without checks, so 70000 reaches the engine as
			// 4464.
			Module1.SetDeviceSpeed(mcdb, (ushort)ReadSpeed, (ushort)WriteSpeed);
		}
		public unsafe Int32 SmartReferencesSize()
		{
			return Module1.GetSmartRefSize(mcdb);
		}
		public unsafe Int32 SmartReferencesProgress()
		{
			return Module1.GetSmartRefProgress(mcdb);
		}
		public unsafe Int32 VerifyDataSize()
		{
			return Module1.GetVerSize(mcdb);
		}
		public unsafe Int32 VerifyProgress()
		{
			return Module1.GetVerProgress(mcdb);
		}
		public unsafe Int32 DeviceBufferSize()
		{
			return (Int32)Module1.GetDeviceBufferSize(mcdb);
		}
		public unsafe Int32 DeviceBufferPosition()
		{
			return (Int32)Module1.GetDeviceBufferPos(mcdb);
		}

		/// <summary>
		/// When disposing, the return inside try still runs the finally: base.Dispose(true) goes
		/// first, and msgControl is disposed in a nested finally, so the message window is released
		/// even if the base dispose throws. The non-disposing path only calls base.Dispose(false).
		/// </summary>
		unsafe protected override void Dispose([MarshalAs(UnmanagedType.U1)] bool m)
		{
			if (m)
			{
				try
				{
					return;
				}
				finally
				{
					try
					{
						base.Dispose(true);
					}
					finally
					{
						this.msgControl.Dispose();
					}
				}
			}
			base.Dispose(false);
		}
	}
}

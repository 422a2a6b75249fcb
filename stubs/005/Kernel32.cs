// Stand-in for the calls of Windows' kernel32.dll (and user32's LoadString) that MainForm makes to
// read string resources out of a PE file (.exe/.dll) loaded as a data file, and for
// GetDiskFreeSpaceEx. Mono has no kernel32, so the PE file's resource section is read here:
// LoadLibraryEx keeps the file's bytes under a handle, FindResource / SizeofResource / LoadResource
// find a resource by type and name ("#n" for a number), LoadString reads the string tables (RT_STRING).
// Where a resource has several languages, the first one stored is taken.
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;

internal static class Kernel32
{
	const int RT_STRING = 6;

	class Module { public byte[] Bytes; public int RsrcOffset, RsrcRva, RsrcSize; }
	class Resource { public int Offset, Size; }

	static readonly Dictionary<IntPtr, Module> modules = new Dictionary<IntPtr, Module>();
	static readonly Dictionary<IntPtr, Resource> resources = new Dictionary<IntPtr, Resource>();
	static int lastHandle;

	static IntPtr NewHandle() { return (IntPtr)System.Threading.Interlocked.Increment(ref lastHandle); }
	static int U16(byte[] b, int at) { return BitConverter.ToUInt16(b, at); }
	static int I32(byte[] b, int at) { return BitConverter.ToInt32(b, at); }

	/// <summary>Keeps a PE file's bytes under a handle (only as a data file); zero when it is no PE file.</summary>
	public static IntPtr LoadLibraryEx(string fileName, IntPtr reserved, uint flags)
	{
		if (!File.Exists(fileName)) return IntPtr.Zero;
		byte[] b = File.ReadAllBytes(fileName);
		if (b.Length < 64 || U16(b, 0) != 0x5A4D) return IntPtr.Zero;
		int pe = I32(b, 0x3C);
		if (pe < 0 || pe + 24 > b.Length || I32(b, pe) != 0x4550) return IntPtr.Zero;
		int sections = U16(b, pe + 6), optional = pe + 24, optionalSize = U16(b, pe + 20);
		// Data directory 2 (resources) sits at 96 (PE32) or 112 (PE32+) in the optional header.
		int dir = optional + (U16(b, optional) == 0x20B ? 112 : 96) + 2 * 8;
		Module m = new Module { Bytes = b, RsrcRva = I32(b, dir), RsrcSize = I32(b, dir + 4), RsrcOffset = -1 };
		for (int s = 0, at = optional + optionalSize; s < sections; s++, at += 40)
		{
			int va = I32(b, at + 12), size = Math.Max(I32(b, at + 8), I32(b, at + 16));
			if (m.RsrcRva >= va && m.RsrcRva < va + size) m.RsrcOffset = I32(b, at + 20) + m.RsrcRva - va;
		}
		IntPtr h = NewHandle();
		lock (modules) modules[h] = m;
		return h;
	}

	public static bool FreeLibrary(IntPtr module) { lock (modules) return modules.Remove(module); }

	/// <summary>The entry of a resource directory that fits an id (name null) or a name; its offset from the
	/// section's start, or -1.</summary>
	static int Entry(Module m, int directory, int id, string name)
	{
		byte[] b = m.Bytes;
		int at = m.RsrcOffset + directory, count = U16(b, at + 12) + U16(b, at + 14);
		for (int e = 0; e < count; e++)
		{
			int entry = at + 16 + e * 8, key = I32(b, entry), target = I32(b, entry + 4) & 0x7FFFFFFF;
			bool named = key < 0;
			if (name == null && !named && (key & 0xFFFF) == id) return target;
			if (name != null && named)
			{
				int s = m.RsrcOffset + (key & 0x7FFFFFFF);
				if (string.Equals(Encoding.Unicode.GetString(b, s + 2, U16(b, s) * 2), name, StringComparison.OrdinalIgnoreCase)) return target;
			}
		}
		return -1;
	}

	/// <summary>Follows type, name and the first language down to the data; null when there is none.</summary>
	static Resource Find(Module m, int typeId, string type, int nameId, string name)
	{
		if (m.RsrcOffset < 0) return null;
		int t = Entry(m, 0, typeId, type);
		int n = t < 0 ? -1 : Entry(m, t, nameId, name);
		if (n < 0) return null;
		int lang = I32(m.Bytes, m.RsrcOffset + n + 20) & 0x7FFFFFFF;
		int data = m.RsrcOffset + lang;
		return new Resource { Offset = m.RsrcOffset + I32(m.Bytes, data) - m.RsrcRva, Size = I32(m.Bytes, data + 4) };
	}

	static void Key(string s, out int id, out string name)
	{
		id = 0; name = null;
		if (s.StartsWith("#") && int.TryParse(s.Substring(1), out id)) return;
		name = s;
	}

	public static IntPtr FindResource(IntPtr module, string name, string type)
	{
		Module m;
		lock (modules) if (!modules.TryGetValue(module, out m)) return IntPtr.Zero;
		int typeId, nameId; string typeName, resName;
		Key(type, out typeId, out typeName);
		Key(name, out nameId, out resName);
		Resource r = Find(m, typeId, typeName, nameId, resName);
		if (r == null) return IntPtr.Zero;
		IntPtr h = NewHandle();
		lock (resources) resources[h] = r;
		return h;
	}

	public static int SizeofResource(IntPtr module, IntPtr resInfo)
	{
		Resource r;
		lock (resources) return resources.TryGetValue(resInfo, out r) ? r.Size : 0;
	}

	/// <summary>A copy of the resource's bytes in unmanaged memory, until FreeResource.</summary>
	public static IntPtr LoadResource(IntPtr module, IntPtr resInfo)
	{
		Module m; Resource r;
		lock (modules) if (!modules.TryGetValue(module, out m)) return IntPtr.Zero;
		lock (resources) if (!resources.TryGetValue(resInfo, out r)) return IntPtr.Zero;
		IntPtr p = Marshal.AllocHGlobal(Math.Max(r.Size, 1));
		Marshal.Copy(m.Bytes, r.Offset, p, r.Size);
		return p;
	}

	public static bool FreeResource(IntPtr data) { Marshal.FreeHGlobal(data); return true; }

	public static void CopyMemory(IntPtr destination, IntPtr source, int length)
	{
		byte[] b = new byte[length];
		Marshal.Copy(source, b, 0, length);
		Marshal.Copy(b, 0, destination, length);
	}

	/// <summary>String id: block id / 16 + 1 of the string tables, entry id % 16. Copies at most
	/// bufferMax - 1 characters and returns how many.</summary>
	public static int LoadString(IntPtr module, uint id, StringBuilder buffer, int bufferMax)
	{
		Module m;
		lock (modules) if (!modules.TryGetValue(module, out m)) return 0;
		Resource r = Find(m, RT_STRING, null, (int)(id / 16 + 1), null);
		buffer.Length = 0;
		if (r == null) return 0;
		int at = r.Offset;
		for (int i = 0; i < id % 16; i++) at += 2 + U16(m.Bytes, at) * 2;
		int length = Math.Min(U16(m.Bytes, at), bufferMax - 1);
		buffer.Append(Encoding.Unicode.GetString(m.Bytes, at + 2, length * 2));
		return length;
	}

	public static bool GetDiskFreeSpaceEx(string directory, out ulong freeBytesAvailable, out ulong totalBytes, out ulong totalFreeBytes)
	{
		DriveInfo d = new DriveInfo(Path.GetPathRoot(Path.GetFullPath(directory)));
		freeBytesAvailable = (ulong)d.AvailableFreeSpace;
		totalBytes = (ulong)d.TotalSize;
		totalFreeBytes = (ulong)d.TotalFreeSpace;
		return true;
	}
}

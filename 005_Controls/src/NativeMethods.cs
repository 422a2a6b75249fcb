using System;
using System.Text;

// The Windows calls the slices make. Mono has no user32 or kernel32, so each one is handed to its
// stand-in in stubs/005 (User32.cs, Kernel32.cs), under the name the slices use.
public sealed partial class MainForm
{
	// user32: SendMessage, PostMessage, ShowWindow, IsIconic, SetForegroundWindow.
	static IntPtr SendWindowMessage(IntPtr hWnd, int msg, IntPtr wParam, IntPtr lParam) { return User32.SendMessage(hWnd, msg, wParam, lParam); }
	static bool PostMessage(IntPtr hWnd, int msg, IntPtr wParam, IntPtr lParam) { return User32.PostMessage(hWnd, msg, wParam, lParam); }
	static bool ShowWindow(IntPtr hWnd, int nCmdShow) { return User32.ShowWindow(hWnd, nCmdShow); }
	static bool IsIconic(IntPtr hWnd) { return User32.IsIconic(hWnd); }
	static bool SetForegroundWindow(IntPtr hWnd) { return User32.SetForegroundWindow(hWnd); }

	// kernel32: GetDiskFreeSpaceEx, and the figures StartBurn reads from it.
	ulong freeBytesAvailable, totalBytes, totalFreeBytes;
	static bool GetDiskFreeSpace(string directory, out ulong freeBytesAvailable, out ulong totalBytes, out ulong totalFreeBytes) { return Kernel32.GetDiskFreeSpaceEx(directory, out freeBytesAvailable, out totalBytes, out totalFreeBytes); }

	// The string resources of a PE file: LoadLibraryEx (as a data file), LoadString, FreeLibrary,
	// FindResource, SizeofResource, LoadResource, CopyMemory, FreeResource.
	static IntPtr RegistryOpenKey(string fileName, IntPtr reserved, uint flags) { return Kernel32.LoadLibraryEx(fileName, reserved, flags); }
	static int RegistryGetValue(IntPtr module, uint id, StringBuilder buffer, int bufferMax) { return Kernel32.LoadString(module, id, buffer, bufferMax); }
	static bool RegistryCloseKey(IntPtr module) { return Kernel32.FreeLibrary(module); }
	static IntPtr RegistryOpenSubKeyValue(IntPtr module, string name, string type) { return Kernel32.FindResource(module, name, type); }
	static int RegistrySubKeySize(IntPtr module, IntPtr resInfo) { return Kernel32.SizeofResource(module, resInfo); }
	static IntPtr RegistrySubKeyValueBuffOffset(IntPtr module, IntPtr resInfo) { return Kernel32.LoadResource(module, resInfo); }
	static void RegistrySubKeyValueCopyArray(IntPtr destination, IntPtr source, int length) { Kernel32.CopyMemory(destination, source, length); }
	static bool RegistrySubKeyRelease(IntPtr data) { return Kernel32.FreeResource(data); }
}

using System;
using System.Diagnostics;

/// <summary>
/// Opens File with the shell's Verb (for example the help file); errors are shown in a dialog
/// owned by OwnerHandle.
/// </summary>
public sealed class ShellLauncher
{
	public string Verb;
	public string File;
	public IntPtr OwnerHandle;

	public void Launch()
	{
		ProcessStartInfo info = new ProcessStartInfo(File);
		info.Verb = Verb;
		info.UseShellExecute = true;
		info.ErrorDialog = true;
		info.ErrorDialogParentHandle = OwnerHandle;
		Process.Start(info);
	}
}

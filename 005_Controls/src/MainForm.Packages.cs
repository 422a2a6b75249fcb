using System.IO;

// The package steps of ExtractAndIntegrate (MainForm.InstallPackage) that no file declares, written from
// their callers.
public sealed partial class MainForm
{
	/// <summary>
	/// The last copy of ExtractAndIntegrate (MainForm.InstallPackage:844): each file of the package folder that
	/// matches the pattern goes into the source as ApplyUpdatePackage's file loop puts the top of an
	/// update package there (MainForm.UpdateQueue:272-289), through biz(package, file); a file named in ait
	/// also goes into the cabinet that holds it, packed again only when every file went through.
	/// False at the first file that fails.
	/// </summary>
	bool CopyPackageFiles(string package, DirectoryInfo source, string pattern)
	{
		foreach (FileInfo file in source.GetFiles(pattern))
		{
			if (!biz(package, file))
				return false;
			if (ait.Contains(file.Name))
			{
				ExtractToTempFolder(StringLookup.Get(-1445415535));
				CopyFileToTempFolder(package, StringLookup.Get(-1445415535), file);
			}
		}
		RecompressTempFolder(StringLookup.Get(-1445415535));
		return true;
	}
}

using System.Collections.Specialized;

// The list forms of ConfigUtil's short names hq and hp (see README, "How the 005 names were joined").
public sealed partial class ConfigUtil
{
	// ConfigUtil.ApplyOptions:420-425 and MainForm.AnswerFile:390-397 run the statement sequence of MainForm.InstallPackage:788-796:
	// if the list file is there, read it, take entries out (hq with a key; hp with a key and false),
	// write it back. MainForm.InstallPackage takes them out with RemoveMatchingLines (= RemoveListEntries), with
	// and without the flag.
	public static void hq(ref StringCollection list, string key) { RemoveListEntries(ref list, key); }
	public static void hp(ref StringCollection list, string key, bool partial) { RemoveListEntries(ref list, key, partial); }
}

using System.Collections.Specialized;

// STAND-IN for the steps of MainForm and ConfigUtil that the slices call but that no file of the
// first commit holds, and whose work neither their callers nor any other slice shows (README, "005
// steps in no file"). Each one only notes that the run reached it, in AbsentSteps.Reached, so the
// run goes on past it; none pretends to do the missing work.
public static class AbsentSteps
{
	public static readonly StringCollection Reached = new StringCollection();
}

public sealed partial class MainForm
{
	StringCollection biz(string folder, bool flag) { AbsentSteps.Reached.Add("biz(folder, flag)"); return new StringCollection(); }
	void biz(string folder, bool flag1, bool flag2, ref StringCollection list) { AbsentSteps.Reached.Add("biz(folder, flag, flag, list)"); }
	void biz(bool flag) { AbsentSteps.Reached.Add("biz(flag)"); }
	void bzd(string text, bool flag) { AbsentSteps.Reached.Add("bzd"); }
	void bjo(string fileName) { AbsentSteps.Reached.Add("bjo"); }
	void byk(string folder) { AbsentSteps.Reached.Add("byk"); }
	void byl(string text) { AbsentSteps.Reached.Add("byl"); }
	void bjt() { AbsentSteps.Reached.Add("bjt"); }
	void bjz() { AbsentSteps.Reached.Add("bjz"); }
	void bkb() { AbsentSteps.Reached.Add("bkb"); }
	void bkc() { AbsentSteps.Reached.Add("bkc"); }
	void bke() { AbsentSteps.Reached.Add("bke"); }
	void bkf() { AbsentSteps.Reached.Add("bkf"); }
	void bkg() { AbsentSteps.Reached.Add("bkg"); }
	void bkh() { AbsentSteps.Reached.Add("bkh"); }
	static bool ShouldSkipPackage(ref string package) { AbsentSteps.Reached.Add("ShouldSkipPackage"); return false; }
	static bool IsFileSkipped(string file) { AbsentSteps.Reached.Add("IsFileSkipped"); return false; }
	bool ConfirmProceed() { AbsentSteps.Reached.Add("ConfirmProceed"); return true; }
	void LoadPathSetting(ref string setting) { AbsentSteps.Reached.Add("LoadPathSetting"); }
	static void MergeEntries(string file, ref StringCollection list) { AbsentSteps.Reached.Add("MergeEntries"); }
	static void MarkComponent(string name, bool flag) { AbsentSteps.Reached.Add("MarkComponent"); }
	void PrepareAlternateFolder(string folder) { AbsentSteps.Reached.Add("PrepareAlternateFolder"); }
	void IntegrateFolder(string folder) { AbsentSteps.Reached.Add("IntegrateFolder"); }
	static void ResetFileState(string file, bool flag) { AbsentSteps.Reached.Add("ResetFileState"); }
	internal static void ApplyRegistryEntry(string entry) { AbsentSteps.Reached.Add("ApplyRegistryEntry"); }
	void AddFolderToSortList(string folder, bool flag1, bool flag2) { AbsentSteps.Reached.Add("AddFolderToSortList"); }
	void ResetDeviceState() { AbsentSteps.Reached.Add("ResetDeviceState"); }
	void UpdateFeatureFlags() { AbsentSteps.Reached.Add("UpdateFeatureFlags"); }
	void RunSearch(bool flag) { AbsentSteps.Reached.Add("RunSearch"); }
	void RefreshSection() { AbsentSteps.Reached.Add("RefreshSection"); }
	void UpdateAutologonState() { AbsentSteps.Reached.Add("UpdateAutologonState"); }
	void ApplyAutologonMode() { AbsentSteps.Reached.Add("ApplyAutologonMode"); }
	void runSysprepCheck() { AbsentSteps.Reached.Add("runSysprepCheck"); }
}

public sealed partial class ConfigUtil
{
	public static void ToggleSetting(string key, bool flag) { AbsentSteps.Reached.Add("ToggleSetting"); }
	public static void InsertLineAfterMatch(string key) { AbsentSteps.Reached.Add("InsertLineAfterMatch"); }
	public static void UpdateEntries(string key) { AbsentSteps.Reached.Add("UpdateEntries"); }
	public static void RemoveLangCont(string key) { AbsentSteps.Reached.Add("RemoveLangCont"); }
	public static void hr(string key) { RemoveLangCont(key); }
	public static void hs(string key) { AbsentSteps.Reached.Add("hs"); }
	public static void iq(string key) { AbsentSteps.Reached.Add("iq"); }
	public static void RemoveSetupActionJsonExecuteValues() { AbsentSteps.Reached.Add("RemoveSetupActionJsonExecuteValues"); }
}

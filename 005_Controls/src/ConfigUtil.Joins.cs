using System;
using System.Collections.Specialized;

// The component tree (MainForm.Catalog, LoadCatalog) names each action by a short name. The short names
// were given in declaration order of ConfigUtil's parameterless actions, slice after slice, so each
// one below is fixed by the lookup keys its tree entry shares with the action (the HasFile key
// before the AddComponent call) and by the unbroken runs between such matches. See README,
// "How the 005 names were joined". Names no evidence links are left undeclared.
public sealed partial class ConfigUtil
{
	// ConfigUtil's list filters pass MainForm's ignoreCase under this name.
	static StringComparison textComparison { get { return MainForm.ignoreCase; } }

	// ConfigUtil.ApplyOptions's short names for the helpers ConfigUtil.CleanupPasses calls DeleteFile and SearchReplace
	// (one shared lookup key each) and ConfigUtil.Cleanups/.Filters call RemoveFromList (lists by ref).
	public static void hq(string fileName) { DeleteFile(fileName); }
	public static void ho(string removeLine) { SearchReplace(removeLine); }
	public static void ho(ref StringCollection list, string key) { RemoveFromList(ref list, key); }
	public static void ho(ref StringCollection list, string key, bool partial) { RemoveFromList(ref list, key, partial); }
	public static void ho(ref StringCollection list, string key, bool partial, bool keepSections) { RemoveData(ref list, key, partial, keepSections); }

	// ConfigUtil.cs
	public static void jj() { InitializeCoreSettings(); }
	public static void jk() { InitializeExtendedSettings(); }
	public static void jl() { LoadOptionalModules(); }
	public static void jm() { ApplyNetworkSettings(); }
	public static void jn() { ConfigureTimeouts(); }
	public static void jo() { RemoveStaleFiles(); }
	public static void jp() { CheckFeatureFlags(); }
	public static void jq() { ResetDisplayState(); }
	public static void jr() { ResetInputState(); }
	public static void js() { ApplyDefaultValues(); }
	public static void jt() { SetDefaultPaths(); }
	public static void ju() { ClearCachedState(); }
	public static void jv() { RefreshCounters(); }
	public static void jw() { ShutdownHelpers(); }
	public static void jx() { PrepareRendering(); }
	public static void jy() { InitializeSession(); }
	public static void jz() { ClearTempData(); }
	public static void ka() { ResetProgressData(); }
	public static void kb() { SetLocaleDefaults(); }
	public static void kc() { SetDebugOptions(); }
	public static void kd() { ConfigureStartupScripts(); }
	public static void ke() { ApplyOverrides(); }
	public static void kf() { CleanupLegacyData(); }
	public static void kg() { LoadAssetIndex(); }
	public static void kh() { ValidateResources(); }
	public static void ki() { ProcessLaunchArguments(); }
	public static void kj() { CleanupInstallDirectory(); }
	public static void kk() { CleanupUpdateDirectory(); }
	public static void kl() { ApplyWindowSettings(); }
	public static void km() { ApplyAudioSettings(); }
	public static void kn() { ApplyGraphicsSettings(); }
	// ConfigUtil.Cleanups.cs
	public static void ko() { ClearBrowserSettings(); }
	public static void kp() { ClearRecentDocuments(); }
	public static void kq() { ClearTempFolders(); }
	public static void kr() { ScanAutorunEntries(); }
	public static void ks() { ClearRunHistory(); }
	public static void kt() { ClearMruLists(); }
	public static void ku() { ClearCookies(); }
	public static void kv() { ClearBrowserHistory(); }
	public static void kw() { ClearFlashData(); }
	public static void kx() { ClearSearchHistory(); }
	public static void ky() { ClearDownloadHistory(); }
	public static void kz() { ClearTypedUrls(); }
	public static void la() { ClearCacheFolders(); }
	public static void lb() { RunOptionalCleanups(); }
	public static void lc() { RemoveCommandEntry(); }
	public static void ld() { RemoveDefaultEntries(); }
	public static void le() { ClearIndexFiles(); }
	public static void lf() { ClearSystemLogs(); }
	public static void lg() { ClearUserTraces(); }
	public static void lh() { ClearJumpLists(); }
	public static void li() { ClearTaskbarItems(); }
	public static void lj() { ClearNetworkLists(); }
	public static void lk() { ClearDnsCache(); }
	public static void ll() { ClearFormData(); }
	public static void lm() { ClearOfficeMru(); }
	public static void ln() { ClearThumbnailCache(); }
	public static void lo() { ClearWebStorage(); }
	public static void lp() { ClearClipboardHistory(); }
	public static void lq() { ClearPrivacyMarkers(); }
	// ConfigUtil.CleanupPasses.cs
	public static void mi() { RunPrimaryCleanup(); }
	public static void mj() { RunSecondaryCleanup(); }
	public static void mk() { RunTertiaryCleanup(); }
	public static void ml() { RunLegacyCleanup(); }
	public static void mm() { CleanupPendingEntries(); }
	public static void mn() { CleanupSectionEntries(); }
	public static void mo() { CleanupAltEntries(); }
	public static void mp() { CleanupShortcutEntries(); }
	public static void mr() { CleanupStartupEntries(); }
	public static void ms() { CleanupRunKeyEntries(); }
	public static void mt() { CleanupServiceEntries(); }
	public static void mu() { RemoveMarkedBlocks(); }
	public static void mv() { CleanupUninstallEntries(); }
	public static void mw() { CleanupTaskEntries(); }
	public static void mx() { CleanupBrowserEntries(); }
	public static void my() { CleanupDriverEntries(); }
	public static void mz() { CleanupLibraryEntries(); }
	public static void na() { CleanupExtensionEntries(); }
	public static void nb() { CleanupHelperEntries(); }
	public static void nc() { CleanupUpdateEntries(); }
	public static void ne() { CleanupCacheEntries(); }
	public static void nf() { CleanupLogEntries(); }
	public static void ng() { CleanupHistoryEntries(); }
	public static void nh() { CleanupTempEntries(); }
	public static void ni() { CleanupPrefetchEntries(); }
	public static void nk() { FilterFileLines(); }
	public static void nl() { CleanupMiscEntries(); }
	public static void nm() { CleanupRegistryTraces(); }
	public static void no() { CleanupServiceFolders(); }
	public static void np() { CleanupFinalEntries(); }
	public static void nq() { CleanupAllEntries(); }
	public static void nr() { CleanupLastEntries(); }
	// ConfigUtil.ApplyOptions.cs (by slice order alone: pa)
	public static void ns() { RebuildFilteredEntries(); }
	public static void nt() { ApplyCoreSettings(); }
	public static void nu() { ApplyPolicyDefaults(); }
	public static void nv() { ApplyTimingOptions(); }
	public static void nw() { ApplyNetworkOptions(); }
	public static void ny() { ApplyCacheOptions(); }
	public static void nz() { ApplyHistoryOptions(); }
	public static void oa() { ApplyPrivacyOptions(); }
	public static void ob() { ApplyAutoStartOptions(); }
	public static void oc() { ApplyUpdateOptions(); }
	public static void od() { ApplyLayoutOptions(); }
	public static void oe() { ApplyInputOptions(); }
	public static void of() { ApplySecurityOptions(); }
	public static void og() { ApplyExtensionOptions(); }
	public static void oh() { ApplyScriptOptions(); }
	public static void oi() { ClearStoredList(); }
	public static void oj() { ApplyExceptionRules(); }
	public static void ok() { TrimEndingEntries(); }
	public static void ol() { ApplyRenderOptions(); }
	public static void om() { ApplyMediaOptions(); }
	public static void oo() { ApplyToolbarOptions(); }
	public static void op() { ApplySearchOptions(); }
	public static void os() { ResetServiceEntries(); }
	public static void ov() { ImportCustomEntries(); }
	public static void ow() { ApplyTrackingOptions(); }
	public static void ox() { ApplyFontOptions(); }
	public static void oy() { ApplyHostBlocklist(); }
	public static void oz() { ApplyLanguageOptions(); }
	public static void pa() { ApplyFileOptions(); }
	// ConfigUtil.Filters.cs (by slice order alone: qj, qk)
	public static void qj() { AddFilteredEntries(); }
	public static void qk() { FilterRuleLists(); }
	public static void ql() { AddDefaultEntries(); }
	public static void qm() { RemoveLegacyEntry(); }
	public static void qn() { RewriteConfigFile(); }
	public static void qo() { ApplyExtraRules2(); }
	public static void qp() { AddRuleSet(); }
	public static void qq() { RemoveMatchingEntries(); }
	// ConfigUtil.Rules.cs
	public static void qr() { ApplyMainCleanup(); }
	public static void qs() { ApplyExtraRules3(); }
	public static void qt() { ApplyUrlRules(); }
	public static void qu() { ApplyUpdateRules(); }
	public static void qv() { RemoveOrphanedBlocks(); }
	public static void qw() { ResetOtherSettings(); }
	public static void qx() { ApplyNotificationRules(); }
	public static void qy() { ApplyPolicyRules(); }
	public static void qz() { RemoveBlockedEntries(); }
	public static void ra() { ApplyCommonFilters(); }
	public static void rb() { ApplyLegacyFilters(); }
	public static void rc() { CleanBracketedSectionsA(); }
	public static void rd() { ApplyListRules(); }
	public static void re() { CleanBracketedSectionsB(); }
	public static void rf() { CleanBracketedSectionsC(); }
	public static void rg() { ProcessEntriesAndHeaders(); }
	public static void rh() { ApplyRegistrySettings(); }
	public static void ri() { ApplyPrefixRemoval(); }
	public static void rj() { ApplyGroupRules(); }
	public static void rk() { ApplyAddressRules(); }
	public static void rl() { ApplyTempFileRules(); }
	public static void rm() { RemoveTrackerEntries(); }
	public static void rn() { ApplyFinalCleanup(); }
	public static void ro() { ProcessTrailingEntries(); }
	public static void rp() { ApplyPendingUpdates(); }
	public static void rq() { RemovePrefixedLines(); }
	public static void rr() { ApplyDeferredUpdates(); }
	public static void rs() { ApplyLastRules(); }
	// ConfigUtil.Writer.cs (by slice order alone: sd)
	public static void rt() { SetupDefaults(); }
	public static void rv() { AppendFooter(); }
	public static void rx() { CleanLines(); }
	public static void ry() { ProcessBlocks(); }
	public static void rz() { CollectFiles(); }
	public static void sa() { WriteHeaderSection(); }
	public static void sb() { WriteOptions(); }
	public static void sc() { WriteFooterLines(); }
	public static void sd() { WriteTail(); }
}

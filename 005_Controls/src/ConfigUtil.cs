using System.IO;

public sealed partial class ConfigUtil
{
    /// <summary>
    /// ConfigUtil methods act only on static members of MainForm, so each call changes the shared
    /// lists and folders at once, and the call order is the order the changes land. Keys here are
    /// resolved through StringLookup and loaded one at a time in array order, before the
    /// build-dependent entry in InitializeCoreSettings.
    /// </summary>
    private static readonly int[] CoreEntryIds =
    {
        -1445330624, -1445330507, -1445330503, -1445330513, -1445330530, -1445330547, -1445330436, -1445330461, -1445330480, -1445330489,
        -1445327306, -1445327324, -1445327317, -1445327334, -1445327345, -1445327234, -1445327252, -1445327279, -1445327290, -1445327285,
        -1445327174, -1445327192, -1445327203, -1445327229, -1445327118, -1445327135, -1445327146, -1445327163, -1445327052, -1445327045,
        -1445327062, -1445327073, -1445327092, -1445326990, -1445327007, -1445327024, -1445327035, -1445327030, -1445326913, -1445326930,
        -1445326947, -1445326964, -1445326862, -1445326880, -1445326890, -1445326907, -1445327820, -1445327813, -1445327825, -1445327842,
        -1445327860, -1445327757, -1445327774, -1445327791, -1445327801, -1445327690, -1445327707, -1445327724, -1445327717, -1445327734,
        -1445327623, -1445327640, -1445327649, -1445327666, -1445327555, -1445327581, -1445327598, -1445327609, -1445327498, -1445327516,
        -1445327510, -1445327528, -1445327537, -1445327426, -1445327443, -1445327469, -1445327487, -1445327369, -1445327386, -1445327381,
        -1445327399, -1445327416, -1445328321, -1445328339, -1445328366, -1445328384, -1445328268, -1445328262, -1445328279, -1445328289,
        -1445328307, -1445328205, -1445328222, -1445328239, -1445328250
    };

    /// <summary>
    /// These load after the build-dependent entry. Splitting the core keys into two arrays keeps
    /// that entry at a fixed point in the load sequence.
    /// </summary>
    private static readonly int[] LateCoreEntryIds =
    {
        -1445328134, -1445328151, -1445328168, -1445328177, -1445328066, -1445328083, -1445328100, -1445328125, -1445328014, -1445328031,
        -1445328041, -1445328058, -1445327948, -1445327942, -1445327959, -1445327969, -1445327986, -1445327875, -1445327902, -1445327919,
        -1445327929, -1445328844, -1445328838, -1445328849, -1445328867, -1445328893, -1445328782, -1445328800, -1445328810, -1445328828,
        -1445328822, -1445328711, -1445328721, -1445328738, -1445328756, -1445328653, -1445328670, -1445328687, -1445328697, -1445328587,
        -1445328604, -1445328597, -1445328615, -1445328632, -1445328513, -1445328531, -1445328557, -1445328574, -1445328463, -1445328480
    };

    /// <summary>
    /// These lines are removed only after every core entry, early and late, has been loaded.
    /// </summary>
    private static readonly int[] CoreLineIds =
    {
        -1445328489, -1445328511, -1445328397, -1445328402, -1445328423, -1445325260, -1445325273, -1445325294, -1445325299, -1445325185,
        -1445325206, -1445325244, -1445325129, -1445325150, -1445325165, -1445325172
    };

    /// <summary>
    /// The last key here is also passed to RemoveEntriesContaining right after the loop, so what it
    /// matches is stripped from both the lines and the entries.
    /// </summary>
    private static readonly int[] SessionLineIds =
    {
        -1445323137, -1445323159, -1445323174, -1445323189, -1445323077, -1445323115, -1445323129, -1445323022, -1445323037, -1445323044,
        -1445323057, -1445322950
    };

    /// <summary>
    /// ResetProgressData loads these before it removes any ProgressLineIds lines.
    /// </summary>
    private static readonly int[] ProgressEntryIds =
    {
        -1445324700, -1445324694, -1445324706, -1445324724, -1445324622, -1445324639, -1445324656, -1445324665, -1445324554, -1445324549,
        -1445324566, -1445324622, -1445324724
    };

    private static readonly int[] ProgressLineIds =
    {
        -1445324583, -1445324597, -1445324507, -1445324522, -1445324543, -1445324420, -1445324433, -1445324454, -1445324363, -1445324384,
        -1445324399, -1445324414
    };

    private static readonly int[] LegacyLineIds =
    {
        -1445305015, -1445304903, -1445304918, -1445304933, -1445304842, -1445304857, -1445304873, -1445304894, -1445305795, -1445305816,
        -1445305830, -1445305845
    };

    /// <summary>
    /// LoadAssetIndex loads all of these before it removes any AssetLineIds lines.
    /// </summary>
    private static readonly int[] AssetEntryIds =
    {
        -1445305347, -1445305364, -1445305390, -1445305407, -1445306313, -1445306332, -1445306326, -1445306344, -1445306355, -1445306253,
        -1445306265, -1445306262, -1445306273, -1445306290, -1445306179, -1445306196, -1445306221
    };

    private static readonly int[] AssetLineIds =
    {
        -1445306238, -1445306115, -1445306129, -1445306150, -1445306060, -1445306076, -1445306089, -1445306112, -1445305997, -1445306004,
        -1445306017, -1445306040, -1445305925, -1445305964, -1445305977, -1445305872, -1445305886, -1445305892, -1445305906, -1445302728,
        -1445302742, -1445302780, -1445302665, -1445302686, -1445302691
    };

    private static readonly int[] GraphicsLineIds =
    {
        -1445303494, -1445303531, -1445303545, -1445303438, -1445303443, -1445303457, -1445303478, -1445303388, -1445303401, -1445303424,
        -1445303310, -1445303316, -1445303330, -1445303345, -1445304262, -1445304299, -1445304320, -1445304207, -1445304222, -1445304228,
        -1445304241
    };

    /// <summary>
    /// The order is fixed: the first batch, then the build-gated entry, then the late batch, then
    /// line removals.
    /// </summary>
    public static void InitializeCoreSettings()
    {
        foreach (int id in CoreEntryIds)
            MainForm.LoadFileEntries(StringLookup.Get(id));
        // Sources at or above BuildThreshold get one extra entry. Below it the two batches run
        // back to back.
        if (MainForm.SourceBuild >= MainForm.BuildThreshold)
            MainForm.LoadFileEntries(StringLookup.Get(-1445328245));
        foreach (int id in LateCoreEntryIds)
            MainForm.LoadFileEntries(StringLookup.Get(id));
        foreach (int id in CoreLineIds)
            RemoveLinesContaining(StringLookup.Get(id));
    }

    public static void InitializeExtendedSettings()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445325057));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325074));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325092));
        RemoveLinesContaining(StringLookup.Get(-1445325117));
        MainForm.LoadFileEntries(StringLookup.Get(-1445324994));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325011));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325037));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325055));
        MainForm.LoadFileEntries(StringLookup.Get(-1445324937));
        MainForm.LoadFileEntries(StringLookup.Get(-1445324956));
        MainForm.LoadFileEntries(StringLookup.Get(-1445324949));
        MainForm.LoadFileEntries(StringLookup.Get(-1445324966));
        MainForm.LoadFileEntries(StringLookup.Get(-1445324983));
        RemoveLinesContaining(StringLookup.Get(-1445324865));
        RemoveLinesContaining(StringLookup.Get(-1445324886));
        MainForm.LoadFileEntries(StringLookup.Get(-1445324923));
        MainForm.LoadFileEntries(StringLookup.Get(-1445324812));
    }

    public static void LoadOptionalModules()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445324807));
        MainForm.LoadFileEntries(StringLookup.Get(-1445324824));
        MainForm.LoadFileEntries(StringLookup.Get(-1445324833));
        MainForm.LoadFileEntries(StringLookup.Get(-1445324850));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325763));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325791));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325808));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325817));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325708));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325704));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325716));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325743));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325753));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325643));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325660));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325653));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325672));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325681));
        MainForm.LoadFileEntries(StringLookup.Get(-1445325570));
        RemoveLinesContaining(StringLookup.Get(-1445325598));
    }

    public static void ApplyNetworkSettings()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445325613));
        RemoveLinesContaining(StringLookup.Get(-1445325626));
        RemoveLinesContaining(StringLookup.Get(-1445325515));
        RemoveLinesContaining(StringLookup.Get(-1445325529));
        RemoveLinesContaining(StringLookup.Get(-1445325550));
        // Each key in these pairs is used for both the line removal and the file-reference
        // removal. Keep the pair in step when changing either one.
        RemoveLinesContaining(StringLookup.Get(-1445325556));
        RemoveFileReferences(StringLookup.Get(-1445325556));
        RemoveLinesContaining(StringLookup.Get(-1445325443));
        RemoveLinesContaining(StringLookup.Get(-1445325458));
        RemoveFileReferences(StringLookup.Get(-1445325458));
    }

    public static void ConfigureTimeouts()
    {
        RemoveLinesContaining(StringLookup.Get(-1445325479));
        RemoveLinesContaining(StringLookup.Get(-1445325388));
        // Same key as the line above, so its lines and file references are dropped together.
        RemoveFileReferences(StringLookup.Get(-1445325388));
        MainForm.SetEntryMode(StringLookup.Get(-1445325401), 2);
        ReplaceTextInFile(StringLookup.Get(-1445325325));
        ReplaceTextInFile(StringLookup.Get(-1445325329));
    }

    public static void RemoveStaleFiles()
    {
        string name;
        // With a search pattern, Directory.GetFiles looks only at the top level of SourcePath, not
        // its subfolders.
        foreach (string file in Directory.GetFiles(MainForm.SourcePath, StringLookup.Get(-1445325349)))
        {
            // The name is lowercased here, so the prefix tests and the names handed to
            // LoadFileEntries see lowercase text.
            name = Path.GetFileName(file).ToLowerInvariant();
            // Names that start with any of the four prefixes are kept. For the rest, the name is
            // cut at the first ExtensionSeparator: a separator at index 6 keeps the first six
            // characters. A name without the separator makes IndexOf return -1 and Substring throw
            // ArgumentOutOfRangeException, so the search pattern must only match names that
            // contain it.
            if (!name.StartsWith(StringLookup.Get(-1445325366), textComparison) && !name.StartsWith(StringLookup.Get(-1445326300), textComparison) && !name.StartsWith(StringLookup.Get(-1445326315), textComparison) && !name.StartsWith(StringLookup.Get(-1445326329), textComparison))
                MainForm.LoadFileEntries(name.Substring(0, name.IndexOf(MainForm.ExtensionSeparator)));
        }
        // These three fixed entries load whatever the scan above found, including when it found
        // nothing.
        MainForm.LoadFileEntries(StringLookup.Get(-1445326223));
        MainForm.LoadFileEntries(StringLookup.Get(-1445326240));
        MainForm.LoadFileEntries(StringLookup.Get(-1445326249));
    }

    public static void CheckFeatureFlags()
    {
        // Options[139] gates the stale-file scan and Options[221] gates the helper cleanup.
        // Everything from the SetupLines removal on runs whatever the options are.
        if (MainForm.IsOptionSet(ref MainForm.Options[139]))
            RemoveStaleFiles();
        if (MainForm.IsOptionSet(ref MainForm.Options[221]))
            CleanupHelperEntries();
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445326266));
        RemoveListEntries(ref MainForm.SystemLines, StringLookup.Get(-1445326262));
        MainForm.LoadFileEntries(StringLookup.Get(-1445326152));
        MainForm.LoadFileEntries(StringLookup.Get(-1445326161));
        MainForm.LoadFileEntries(StringLookup.Get(-1445326178));
        MainForm.LoadFileEntries(StringLookup.Get(-1445326195));
        RemoveLinesContaining(StringLookup.Get(-1445326084));
        RemoveLinesContaining(StringLookup.Get(-1445326098));
        RemoveLinesContaining(StringLookup.Get(-1445326113));
        RemoveFileReferences(StringLookup.Get(-1445326129));
        RemoveLinesContaining(StringLookup.Get(-1445326023));
        RemoveLinesContaining(StringLookup.Get(-1445326060));
        RemoveLinesContaining(StringLookup.Get(-1445326074));
        RemoveLinesContaining(StringLookup.Get(-1445325968));
        RemoveLinesContaining(StringLookup.Get(-1445325981));
        RemoveLinesContaining(StringLookup.Get(-1445325986));
        RemoveLinesContaining(StringLookup.Get(-1445326001));
        RemoveLinesContaining(StringLookup.Get(-1445325894));
    }

    public static void ResetDisplayState()
    {
        RemoveLinesContaining(StringLookup.Get(-1445325931));
        ClearSecondaryEntries(StringLookup.Get(-1445325946));
        ReplaceSecondaryText(StringLookup.Get(-1445325831));
        RemoveListEntries(ref MainForm.PrimaryLines, StringLookup.Get(-1445325845));
        MainForm.SetEntryMode(StringLookup.Get(-1445314645), 1);
        MainForm.SetEntryMode(StringLookup.Get(-1445325863), 1);
        MainForm.SetEntryMode(StringLookup.Get(-1445314580), 1);
        MainForm.SetEntryMode(StringLookup.Get(-1445315522), 1);
        RemoveSectionLines(StringLookup.Get(-1445326828));
    }

    public static void ResetInputState()
    {
        RemoveLinesContaining(StringLookup.Get(-1445326822));
        ClearSecondaryEntries(StringLookup.Get(-1445326732));
        ReplaceSecondaryText(StringLookup.Get(-1445326742));
    }

    public static void ApplyDefaultValues()
    {
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445326777));
        // The replacement text passed here is empty.
        ReplaceInLines(ref MainForm.SetupLines, StringLookup.Get(-1445326672), string.Empty);
        ClearSecondaryEntries(StringLookup.Get(-1445326686));
        ClearSecondaryEntries(StringLookup.Get(-1445326714));
        ReplaceSecondaryText(StringLookup.Get(-1445326607));
        // This uses the same key as the second ClearSecondaryEntries call above.
        RemoveIdentifierEntries(StringLookup.Get(-1445326714));
    }

    public static void SetDefaultPaths()
    {
        RemoveLinesContaining(StringLookup.Get(-1445326612));
        RemoveLinesContaining(StringLookup.Get(-1445326626));
        RemoveLinesContaining(StringLookup.Get(-1445326648));
        // This key was already used for line removal above. Here it is also removed from
        // SystemLines.
        RemoveListEntries(ref MainForm.SystemLines, StringLookup.Get(-1445326626));
        RemoveListEntries(ref MainForm.PrimaryLines, StringLookup.Get(-1445326535));
        // One key is removed from both PrimaryLines and SetupLines.
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445326535));
    }

    public static void ClearCachedState()
    {
        RemoveFileReferences(StringLookup.Get(-1445326551));
        RemoveListEntries(ref MainForm.PrimaryLines, StringLookup.Get(-1445326567), false);
    }

    public static void RefreshCounters()
    {
        RemoveFileReferences(StringLookup.Get(-1445326579));
        MainForm.SetEntryMode(StringLookup.Get(-1445326472), 1);
    }

    public static void ShutdownHelpers()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445326427));
        MainForm.LoadFileEntries(StringLookup.Get(-1445326424));
        MainForm.LoadFileEntries(StringLookup.Get(-1445326434));
    }

    public static void PrepareRendering()
    {
        RemoveLinesContaining(StringLookup.Get(-1445326451));
        RemoveLinesContaining(StringLookup.Get(-1445326344));
        RemoveLinesContaining(StringLookup.Get(-1445326360));
        RemoveLinesContaining(StringLookup.Get(-1445326373));
        RemoveLinesContaining(StringLookup.Get(-1445326389));
    }

    public static void InitializeSession()
    {
        // The folder is deleted before any list is edited.
        MainForm.DeleteDirectoryForce(MainForm.TargetPath + StringLookup.Get(-1445323228));
        RemoveFileReferences(StringLookup.Get(-1445323244));
        MainForm.SetEntryMode(StringLookup.Get(-1445323237), 2);
        foreach (int id in SessionLineIds)
            RemoveLinesContaining(StringLookup.Get(id));
        // Same key as the last SessionLineIds entry, which the loop above already used for line
        // removal.
        MainForm.RemoveEntriesContaining(StringLookup.Get(-1445322950));
        RemoveFileReferences(StringLookup.Get(-1445322988));
        RemoveLinesContaining(StringLookup.Get(-1445323002));
        RemoveLinesContaining(StringLookup.Get(-1445322895));
        RemoveLinesContaining(StringLookup.Get(-1445322909));
        RemoveLinesContaining(StringLookup.Get(-1445322916));
        RemoveLinesContaining(StringLookup.Get(-1445322929));
        RemoveLinesContaining(StringLookup.Get(-1445322822));
        RemoveLinesContaining(StringLookup.Get(-1445322859));
        RemoveLinesContaining(StringLookup.Get(-1445322873));
        RemoveLinesContaining(StringLookup.Get(-1445322761));
        ReplaceTextInFile(StringLookup.Get(-1445322782));
        RemoveLinesContaining(StringLookup.Get(-1445322799));
        RemoveLinesContaining(StringLookup.Get(-1445322814));
        MainForm.LoadFileEntries(StringLookup.Get(-1445323715));
        MainForm.LoadFileEntries(StringLookup.Get(-1445323741));
        // The second and third keys here are also removed from PrimaryLines further down, so both
        // lists lose them.
        RemoveListEntries(ref MainForm.SystemLines, StringLookup.Get(-1445323758), false);
        RemoveListEntries(ref MainForm.SystemLines, StringLookup.Get(-1445323675), false);
        RemoveListEntries(ref MainForm.SystemLines, StringLookup.Get(-1445323704), false);
        RemoveListEntries(ref MainForm.DefaultLines, StringLookup.Get(-1445323585), true);
        RemoveListEntries(ref MainForm.SoftwareLines, StringLookup.Get(-1445323601), true);
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445323563), true);
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445323516), true);
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445323444), true);
        RemoveListEntries(ref MainForm.PrimaryLines, StringLookup.Get(-1445323675), false);
        RemoveListEntries(ref MainForm.PrimaryLines, StringLookup.Get(-1445323704), false);
        RemoveListEntries(ref MainForm.PrimaryLines, StringLookup.Get(-1445323365), false);
        // Removals above run before WriteSettingsBlock and the three below run after it. Moving a
        // step across this call changes which side of it the step lands on.
        WriteSettingsBlock();
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445323282));
        // This key was already used for line removal above. Here it is also taken out of
        // SetupLines.
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445322909));
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445323297));
        // Only sources older than LegacyBuildThreshold get these extra entries and paths.
        if (MainForm.SourceBuild < MainForm.LegacyBuildThreshold)
        {
            MainForm.ExtraEntries.Add(StringLookup.Get(-1445323318));
            MainForm.ExtraEntries.Add(StringLookup.Get(-1445324252));
            AppendPath(StringLookup.Get(-1445324266));
            AppendPath(StringLookup.Get(-1445324162));
        }
        AppendQuoted(StringLookup.Get(-1445324218));
        RemoveSectionLines(StringLookup.Get(-1445324128));
        RemoveLinesContaining(StringLookup.Get(-1445324138));
        // Same key as the SetupLines removal just after WriteSettingsBlock.
        RemoveLinesContaining(StringLookup.Get(-1445323297));
        MainForm.SetEntryMode(StringLookup.Get(-1445324159), 1);
        MainForm.SetEntryMode(StringLookup.Get(-1445324074), 2);
        MainForm.SetEntryMode(StringLookup.Get(-1445324087), 1);
        // Exactly one of the two entries gets mode 1. The choice uses the same BuildThreshold
        // comparison as InitializeCoreSettings, so a source at or above the threshold takes the
        // newer branch in both methods.
        if (MainForm.SourceBuild < MainForm.BuildThreshold)
            MainForm.SetEntryMode(StringLookup.Get(-1445324014), 1);
        else
            MainForm.SetEntryMode(StringLookup.Get(-1445323883), 1);
    }

    public static void ClearTempData()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445324753));
        MainForm.LoadFileEntries(StringLookup.Get(-1445324772));
        MainForm.LoadFileEntries(StringLookup.Get(-1445324799));
        MainForm.LoadFileEntries(StringLookup.Get(-1445324683));
    }

    public static void ResetProgressData()
    {
        foreach (int id in ProgressEntryIds)
            MainForm.LoadFileEntries(StringLookup.Get(id));
        foreach (int id in ProgressLineIds)
            RemoveLinesContaining(StringLookup.Get(id));
    }

    public static void SetLocaleDefaults()
    {
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445324292), false);
        RemoveIdentifierEntries(StringLookup.Get(-1445324320));
        RemoveIdentifierEntries(StringLookup.Get(-1445324336));
        RemoveIdentifierEntries(StringLookup.Get(-1445324352));
        RemoveIdentifierEntries(StringLookup.Get(-1445304783));
    }

    public static void SetDebugOptions()
    {
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445304793), false);
        RemoveIdentifierEntries(StringLookup.Get(-1445304791));
        RemoveIdentifierEntries(StringLookup.Get(-1445304801));
        RemoveIdentifierEntries(StringLookup.Get(-1445304817));
        RemoveIdentifierEntries(StringLookup.Get(-1445304712));
        RemoveIdentifierEntries(StringLookup.Get(-1445304725));
        RemoveIdentifierEntries(StringLookup.Get(-1445304764));
        RemoveIdentifierEntries(StringLookup.Get(-1445304651));
        RemoveIdentifierEntries(StringLookup.Get(-1445304666));
        RemoveIdentifierEntries(StringLookup.Get(-1445304681));
        RemoveIdentifierEntries(StringLookup.Get(-1445304704));
    }

    public static void ConfigureStartupScripts()
    {
        RemoveLinesContaining(StringLookup.Get(-1445304591));
        RemoveLinesContaining(StringLookup.Get(-1445304606));
        RemoveLinesContaining(StringLookup.Get(-1445304611));
        RemoveLinesContaining(StringLookup.Get(-1445304632));
        RemoveLinesContaining(StringLookup.Get(-1445304517));
        RemoveLinesContaining(StringLookup.Get(-1445304554));
        RemoveLinesContaining(StringLookup.Get(-1445304575));
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445304461), true);
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445304399), true);
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445304333), true);
        MainForm.SetEntryMode(StringLookup.Get(-1445305294), 2);
        MainForm.SetEntryMode(StringLookup.Get(-1445305323), 1);
        MainForm.SetEntryMode(StringLookup.Get(-1445305218), 2);
        MainForm.SetEntryMode(StringLookup.Get(-1445305264), 1);
        MainForm.SetEntryMode(StringLookup.Get(-1445305160), 2);
        MainForm.SetEntryMode(StringLookup.Get(-1445305186), 1);
        RemoveSectionLines(StringLookup.Get(-1445305118));
        RemoveSectionLines(StringLookup.Get(-1445305136));
        RemoveSectionLines(StringLookup.Get(-1445305147));
    }

    public static void ApplyOverrides()
    {
        // InitializeSession loads this same key too, so both paths reach it.
        MainForm.LoadFileEntries(StringLookup.Get(-1445323715));
        RemoveLinesContaining(StringLookup.Get(-1445305034));
        RemoveLinesContaining(StringLookup.Get(-1445305050));
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445305066));
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445305088));
    }

    public static void CleanupLegacyData()
    {
        // When Options[133] is set, LoadOptionalModules runs first, so its entries load before
        // anything else in this method.
        if (MainForm.IsOptionSet(ref MainForm.Options[133]))
            LoadOptionalModules();
        MainForm.LoadFileEntries(StringLookup.Get(-1445304975));
        MainForm.RemoveEntriesContaining(StringLookup.Get(-1445304992));
        MainForm.LoadFileEntries(StringLookup.Get(-1445305005));
        MainForm.LoadFileEntries(StringLookup.Get(-1445305019));
        foreach (int id in LegacyLineIds)
            RemoveLinesContaining(StringLookup.Get(id));
        RemoveFileReferences(StringLookup.Get(-1445305754));
        RemoveFileReferences(StringLookup.Get(-1445305769));
        RemoveFileReferences(StringLookup.Get(-1445305790));
        RemoveLinesContaining(StringLookup.Get(-1445305679));
        RemoveFileReferences(StringLookup.Get(-1445305693));
        RemoveLinesContaining(StringLookup.Get(-1445305699));
        RemoveLinesContaining(StringLookup.Get(-1445305714));
        RemoveFileReferences(StringLookup.Get(-1445305601));
        RemoveFileReferences(StringLookup.Get(-1445305624));
        RemoveLinesContaining(StringLookup.Get(-1445305637));
        RemoveLinesContaining(StringLookup.Get(-1445305546));
        RemoveFileReferences(StringLookup.Get(-1445305567));
        RemoveFileReferences(StringLookup.Get(-1445305572));
        RemoveFileReferences(StringLookup.Get(-1445305585));
        RemoveLinesContaining(StringLookup.Get(-1445305478));
        RemoveLinesContaining(StringLookup.Get(-1445305493));
        RemoveFileReferences(StringLookup.Get(-1445305509));
        RemoveListEntries(ref MainForm.PrimaryLines, StringLookup.Get(-1445305527), false);
        AppendQuoted(StringLookup.Get(-1445305411));
        RemoveLinesContaining(StringLookup.Get(-1445305455));
        RemoveLinesContaining(StringLookup.Get(-1445305469));
    }

    public static void LoadAssetIndex()
    {
        foreach (int id in AssetEntryIds)
            MainForm.LoadFileEntries(StringLookup.Get(id));
        foreach (int id in AssetLineIds)
            RemoveLinesContaining(StringLookup.Get(id));
    }

    public static void ValidateResources()
    {
        RemoveFileReferences(StringLookup.Get(-1445302705));
        RemoveFileReferences(StringLookup.Get(-1445302594));
        RemoveFileReferences(StringLookup.Get(-1445302616));
        RemoveFileReferences(StringLookup.Get(-1445302632));
        RemoveLinesContaining(StringLookup.Get(-1445302646));
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445302555));
        RemoveFileReferences(StringLookup.Get(-1445302561));
        RemoveLinesContaining(StringLookup.Get(-1445302583));
        RemoveLinesContaining(StringLookup.Get(-1445302472));
        // When Options[141] is set, this one line is kept. Every other step runs regardless.
        if (!MainForm.IsOptionSet(ref MainForm.Options[141]))
            RemoveLinesContaining(StringLookup.Get(-1445302481));
        RemoveLinesContaining(StringLookup.Get(-1445302504));
        RemoveFileReferences(StringLookup.Get(-1445302517));
        RemoveFileReferences(StringLookup.Get(-1445302428));
    }

    public static void ProcessLaunchArguments()
    {
        // This folder is deleted even when IsRestricted is set.
        MainForm.DeleteDirectoryForce(MainForm.TargetPath + StringLookup.Get(-1445302421));
        // When IsRestricted is set, nothing after the first deletion runs.
        if (MainForm.IsRestricted) return;
        MainForm.DeleteDirectoryForce(MainForm.TargetPath + StringLookup.Get(-1445302437));
        RemoveLinesContaining(StringLookup.Get(-1445302351));
        RemoveLinesContaining(StringLookup.Get(-1445302356));
        RemoveLinesContaining(StringLookup.Get(-1445302369));
        RemoveLinesContaining(StringLookup.Get(-1445302390));
        RemoveLinesContaining(StringLookup.Get(-1445302299));
        // Same key as one of the line removals above, here applied to entries.
        MainForm.RemoveEntriesContaining(StringLookup.Get(-1445302369));
        RemoveFileReferences(StringLookup.Get(-1445302320));
        // One key serves both as a path under SourcePath and, on the next line, as line text to
        // remove.
        RemoveEntriesByValue(MainForm.SourcePath + StringLookup.Get(-1445302336));
        RemoveLinesContaining(StringLookup.Get(-1445302336));
        // Only the first line starting with this prefix is blanked, because the break stops the
        // loop after one hit. Lines are set to empty rather than removed, so Count and the indices
        // stay fixed while the loops walk the list.
        for (int i = 0; i < MainForm.LayoutLines.Count; i++)
            if (MainForm.LayoutLines[i].StartsWith(StringLookup.Get(-1445303248), textComparison))
            {
                MainForm.LayoutLines[i] = string.Empty;
                break;
            }
        // At most one line matching both the prefix and the substring is handled. It is blanked,
        // every line with the third prefix is blanked, and the method returns. If no line matches,
        // lines with the third prefix are left alone.
        for (int i = 0; i < MainForm.LayoutLines.Count; i++)
            if (MainForm.LayoutLines[i].StartsWith(StringLookup.Get(-1445303261), textComparison) && MainForm.LayoutLines[i].IndexOf(StringLookup.Get(-1445303276), textComparison) > -1)
            {
                MainForm.LayoutLines[i] = string.Empty;
                for (int j = 0; j < MainForm.LayoutLines.Count; j++)
                    if (MainForm.LayoutLines[j].StartsWith(StringLookup.Get(-1445303281), textComparison))
                        MainForm.LayoutLines[j] = string.Empty;
                return;
            }
    }

    public static void CleanupInstallDirectory()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445303183));
        MainForm.RemoveEntriesContaining(StringLookup.Get(-1445303200));
        // The folder's existence is checked before the forced delete.
        if (Directory.Exists(MainForm.TargetPath + StringLookup.Get(-1445303213)))
            MainForm.DeleteDirectoryForce(MainForm.TargetPath + StringLookup.Get(-1445303213));
        RemoveFileReferences(StringLookup.Get(-1445303116));
        RemoveLinesContaining(StringLookup.Get(-1445303129));
        // Same pattern as in ProcessLaunchArguments, but with break instead of return. The steps
        // after the loop run whether or not a match was found.
        for (int i = 0; i < MainForm.LayoutLines.Count; i++)
            if (MainForm.LayoutLines[i].StartsWith(StringLookup.Get(-1445303150), textComparison) && MainForm.LayoutLines[i].IndexOf(StringLookup.Get(-1445303141), textComparison) > -1)
            {
                MainForm.LayoutLines[i] = string.Empty;
                for (int j = 0; j < MainForm.LayoutLines.Count; j++)
                    if (MainForm.LayoutLines[j].StartsWith(StringLookup.Get(-1445303047), textComparison))
                        MainForm.LayoutLines[j] = string.Empty;
                break;
            }
        // This runs after the layout loop whatever its outcome.
        AppendQuoted(StringLookup.Get(-1445303069));
        MainForm.LoadFileEntries(StringLookup.Get(-1445303100));
        MainForm.RemoveEntriesContaining(StringLookup.Get(-1445303096));
        RemoveLinesContaining(StringLookup.Get(-1445302984));
        MainForm.LoadFileEntries(StringLookup.Get(-1445302998));
        MainForm.RemoveEntriesContaining(StringLookup.Get(-1445303009));
        RemoveLinesContaining(StringLookup.Get(-1445303032));
    }

    public static void CleanupUpdateDirectory()
    {
        MainForm.LoadFileEntries(StringLookup.Get(-1445302919));
        MainForm.RemoveEntriesContaining(StringLookup.Get(-1445302936));
        if (Directory.Exists(MainForm.TargetPath + StringLookup.Get(-1445302949)))
            MainForm.DeleteDirectoryForce(MainForm.TargetPath + StringLookup.Get(-1445302949));
        RemoveFileReferences(StringLookup.Get(-1445302852));
        RemoveLinesContaining(StringLookup.Get(-1445302865));
        // Only the first line matching both the prefix and the substring is handled. The return
        // ends the method, and nothing follows the loop, so the effect is the same as a break.
        for (int i = 0; i < MainForm.LayoutLines.Count; i++)
            if (MainForm.LayoutLines[i].StartsWith(StringLookup.Get(-1445302886), textComparison) && MainForm.LayoutLines[i].IndexOf(StringLookup.Get(-1445302909), textComparison) > -1)
            {
                MainForm.LayoutLines[i] = string.Empty;
                for (int j = 0; j < MainForm.LayoutLines.Count; j++)
                    if (MainForm.LayoutLines[j].StartsWith(StringLookup.Get(-1445302815), textComparison))
                        MainForm.LayoutLines[j] = string.Empty;
                return;
            }
    }

    public static void ApplyWindowSettings()
    {
        RemoveIdentifierEntries(StringLookup.Get(-1445302805));
        RemoveLinesContaining(StringLookup.Get(-1445302823));
        RemoveLinesContaining(StringLookup.Get(-1445302833));
        // One key set is removed with false and the next with true. The flag is passed through as
        // written.
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445303752), false);
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445303773), true);
    }

    public static void ApplyAudioSettings()
    {
        RemoveLinesContaining(StringLookup.Get(-1445303786));
        RemoveLinesContaining(StringLookup.Get(-1445303808));
        RemoveLinesContaining(StringLookup.Get(-1445303693));
        RemoveLinesContaining(StringLookup.Get(-1445303699));
        RemoveLinesContaining(StringLookup.Get(-1445303713));
        RemoveListEntries(ref MainForm.PrimaryLines, StringLookup.Get(-1445303736));
        RemoveListEntries(ref MainForm.PrimaryLines, StringLookup.Get(-1445303618));
        RemoveListEntries(ref MainForm.PrimaryLines, StringLookup.Get(-1445303636), true);
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445303736));
    }

    public static void ApplyGraphicsSettings()
    {
        foreach (int id in GraphicsLineIds)
            RemoveLinesContaining(StringLookup.Get(id));
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445304134), true);
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445304080), true);
        // InitializeSession also uses this key, in its SetEntryMode call for sources below
        // BuildThreshold.
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445304014), true);
        // The replacement text comes from StringLookup, unlike ApplyDefaultValues, which passes an
        // empty string.
        ReplaceInLines(ref MainForm.SetupLines, StringLookup.Get(-1445303940), StringLookup.Get(-1445330342));
        RemoveListEntries(ref MainForm.SystemLines, StringLookup.Get(-1445303954));
        RemoveListEntries(ref MainForm.SystemLines, StringLookup.Get(-1445303885));
        RemoveListEntries(ref MainForm.SystemLines, StringLookup.Get(-1445303936));
        RemoveListEntries(ref MainForm.SystemLines, StringLookup.Get(-1445303851));
        RemoveListEntries(ref MainForm.SystemLines, StringLookup.Get(-1445300678));
        RemoveListEntries(ref MainForm.SystemLines, StringLookup.Get(-1445300721), true);
        RemoveListEntries(ref MainForm.PrimaryLines, StringLookup.Get(-1445300672));
        RemoveListEntries(ref MainForm.PrimaryLines, StringLookup.Get(-1445300554), true);
        RemoveListEntries(ref MainForm.SystemLines, StringLookup.Get(-1445300589), true);
        RemoveListEntries(ref MainForm.SystemLines, StringLookup.Get(-1445300524), true);
        RemoveListEntries(ref MainForm.SystemLines, StringLookup.Get(-1445300435), true);
        RemoveListEntries(ref MainForm.SystemLines, StringLookup.Get(-1445300378), true);
        RemoveListEntries(ref MainForm.SystemLines, StringLookup.Get(-1445300289), true);
        RemoveListEntries(ref MainForm.SystemLines, StringLookup.Get(-1445300240), true);
        RemoveListEntries(ref MainForm.SystemLines, StringLookup.Get(-1445300240), true);
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445300279), true);
        RemoveListEntries(ref MainForm.SetupLines, StringLookup.Get(-1445301192), true);
    }
}

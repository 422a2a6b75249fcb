using System;
using System.Windows.Forms;
using System.Collections.Specialized;

public sealed partial class ConfigUtil {

    public static void ApplyMainCleanup() {
        MainForm.LoadFileEntries(StringLookup.getString(-1445252322));
        MainForm.LoadFileEntries(StringLookup.getString(-1445252350));
        MainForm.LoadFileEntries(StringLookup.getString(-1445252233));
        strstr(StringLookup.getString(-1445252231));
        strstr(StringLookup.getString(-1445252246));
        strstr(StringLookup.getString(-1445252262));
        strstr(StringLookup.getString(-1445252277));
        strstr(StringLookup.getString(-1445252167));
        strstr(StringLookup.getString(-1445252183));
        strstr(StringLookup.getString(-1445252197));
        strstr(StringLookup.getString(-1445252108));
        strstr(StringLookup.getString(-1445252121));
        strstr(StringLookup.getString(-1445252144));
        strstr(StringLookup.getString(-1445252158));
        strstr(StringLookup.getString(-1445253070));
        string s = StringLookup.getString(-1445253085);
        if (MainForm.HasMatchingFile(s)) {
            StringCollection LIST = new StringCollection();
            MainForm.ProcessList(s, ref LIST);
            for (int i = 0; i < LIST.Count; i++) {
                if (LIST[i].IndexOf(StringLookup.getString(-1445253090), textComparison) > -1) {
                    strstr(LIST[i].Substring(0, LIST[i].IndexOf(MainForm.secmarker)));
                }
            }
        }
        if (MainForm.IsChecked(ref MainForm.defComps[317])) {
            RemoveLegacyEntry();
        }
        MainForm.LoadFileEntries(StringLookup.getString(-1445253119));
        MainForm.LoadFileEntries(StringLookup.getString(-1445253003));
        MainForm.LoadFileEntries(StringLookup.getString(-1445253000));
        MainForm.LoadFileEntries(StringLookup.getString(-1445253022));
        RemoveSection(StringLookup.getString(-1445253033));
        RemoveSection(StringLookup.getString(-1445253054));
        strstr(StringLookup.getString(-1445252931));
        InsertLineAfterMatch(StringLookup.getString(-1445252931));
        strstr(StringLookup.getString(-1445252945));
        InsertLineAfterMatch(StringLookup.getString(-1445252945));
        strstr(StringLookup.getString(-1445252962));
        strstr(StringLookup.getString(-1445252977));
        strstr(StringLookup.getString(-1445252871));
        strstr(StringLookup.getString(-1445252908));
        strstr(StringLookup.getString(-1445252923));
        strstr(StringLookup.getString(-1445252809));
        strstr(StringLookup.getString(-1445252827));
        strstr(StringLookup.getString(-1445252842));
        strstr(StringLookup.getString(-1445252863));
        strstr(StringLookup.getString(-1445252745));
        MainForm.RemoveEntriesContaining(StringLookup.getString(-1445256268));
        RemoveSection(StringLookup.getString(-1445256268));
        strstr(StringLookup.getString(-1445256283));
        strstr(StringLookup.getString(-1445252761));
        strstr(StringLookup.getString(-1445307922));
        strstr(StringLookup.getString(-1445307943));
        strstr(StringLookup.getString(-1445252783));
        RemoveSection(StringLookup.getString(-1445252797));
        RemoveSection(StringLookup.getString(-1445252674));
        RemoveSection(StringLookup.getString(-1445252695));
        strstr(StringLookup.getString(-1445252732));
        strstr(StringLookup.getString(-1445252620));
        strstr(StringLookup.getString(-1445252634));
        strstr(StringLookup.getString(-1445252655));
        strstr(StringLookup.getString(-1445252660));
        strstr(StringLookup.getString(-1445249473));
        strstr(StringLookup.getString(-1445249495));
        strstr(StringLookup.getString(-1445249532));
        strstr(StringLookup.getString(-1445249417));
        strstr(StringLookup.getString(-1445249439));
        strstr(StringLookup.getString(-1445249453));
        strstr(StringLookup.getString(-1445249459));
        strstr(StringLookup.getString(-1445249347));
        strstr(StringLookup.getString(-1445249363));
        strstr(StringLookup.getString(-1445249384));
        strstr(StringLookup.getString(-1445249398));
        strstr(StringLookup.getString(-1445249308));
        strstr(StringLookup.getString(-1445249321));
        strstr(StringLookup.getString(-1445249342));
        strstr(StringLookup.getString(-1445249219));
        strstr(StringLookup.getString(-1445249240));
        strst(ref MainForm.remcompslist, StringLookup.getString(-1445249253));
        strst(ref MainForm.remservslist, StringLookup.getString(-1445249164));
        strst(ref MainForm.remservslist, StringLookup.getString(-1445249177));
        strst(ref MainForm.remservslist, StringLookup.getString(-1445249206));
        strst(ref MainForm.setservslist, StringLookup.getString(-1445249164), false);
        strst(ref MainForm.onlyEnableServsL, StringLookup.getString(-1445249114), true);
        MainForm.LoadFileEntries(StringLookup.getString(-1445249036));
        strstr(StringLookup.getString(-1445249032));
        MainForm.RemoveEntriesContaining(StringLookup.getString(-1445249048));
        strst(ref MainForm.remcompslist, StringLookup.getString(-1445249064));
        strst(ref MainForm.remcompslist, StringLookup.getString(-1445249074));
        strstr(StringLookup.getString(-1445250031));
        strstr(StringLookup.getString(-1445250036));
        strstr(StringLookup.getString(-1445249921));
        MainForm.WriteLine(StringLookup.getString(-1445249942), 1);
        strstr(StringLookup.getString(-1445249897));
        strstr(StringLookup.getString(-1445249919));
        strst(ref MainForm.remservslist, StringLookup.getString(-1445249806), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445249845), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445249780), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445249723), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445249634), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445249654), true);
        strstr(StringLookup.getString(-1445249541));
        strstr(StringLookup.getString(-1445249559));
        strst(ref MainForm.remservslist, StringLookup.getString(-1445249574));
        strst(ref MainForm.remservslist, StringLookup.getString(-1445250541));
        strst(ref MainForm.remservslist, StringLookup.getString(-1445250476), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445250387), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445250330), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445250241), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445250192), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445250231), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445250174), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445250085), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445251044), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445250987), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445250898), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445250841), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445250760), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445250703), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445250742), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445250685), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445250620), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445263843), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445263786), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445263697), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445263648), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445263559), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445263502), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445263541), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445263476), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445263419), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445264354), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445264297), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445264216), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445264159), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445264070), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445264013), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445263948), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445263987), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445263930), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445264865), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445264816), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445264727), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445264670), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445264581), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445264516), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445264459), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445264498), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445264441), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445265384), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445265327), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445265238), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445265181), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445265116), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445265027), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445264970), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445265009), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445264960), true);
        strstr(StringLookup.getString(-1445261799));
        strst(ref MainForm.remservslist, StringLookup.getString(-1445261809), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445261753), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445261665), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445261609), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445261521), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445261465), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445261377), true);
        strstr(StringLookup.getString(-1445261321));
        strstr(StringLookup.getString(-1445261338));
    }

    public static void ApplyExtraRules3() {
        strstr(StringLookup.getString(-1445261353));
        strstr(StringLookup.getString(-1445261375));
        strst(ref MainForm.remcompslist, StringLookup.getString(-1445262285), true);
        strst(ref MainForm.remcompslist, StringLookup.getString(-1445262323), true);
        strst(ref MainForm.entrylist, StringLookup.getString(-1445262168));
        AppendQuoted(StringLookup.getString(-1445262204));
    }

    public static void ApplyUrlRules() {
        strstr(StringLookup.getString(-1445262110));
        strst(ref MainForm.entrylist, StringLookup.getString(-1445262110));
        RemoveIdentifierEntries(StringLookup.getString(-1445262115));
        strst(ref MainForm.entrylist, StringLookup.getString(-1445262115));
        strstr(StringLookup.getString(-1445262130));
        strstr(StringLookup.getString(-1445262023));
    }

    public static void ApplyUpdateRules() {
        MainForm.LoadFileEntries(StringLookup.getString(-1445262037));
        strstr(StringLookup.getString(-1445262055));
    }

    public static void RemoveOrphanedBlocks() {
        for (int i = 0; i < MainForm.setservslist.Count; i++) {
            if (i + 1 < MainForm.setservslist.Count
                && MainForm.setservslist[i].StartsWith(StringLookup.getString(-1445261964))
                && !MainForm.setservslist[i + 1].StartsWith(StringLookup.getString(-1445261991))
                && !MainForm.setservslist[i + 1].StartsWith(StringLookup.getString(-1445261836))) {
                MainForm.setservslist[i] = string.Empty;
                while (!MainForm.setservslist[i + 1].StartsWith(StringLookup.getString(-1445322295))
                    && !MainForm.setservslist[i + 1].StartsWith(StringLookup.getString(-1445330350))
                    && !MainForm.setservslist[i + 1].StartsWith(StringLookup.getString(-1445330342))) {
                    MainForm.setservslist[i + 1] = string.Empty;
                    i++;
                    if (MainForm.setservslist.Count <= i + 1) {
                        break;
                    }
                }
            }
        }
        for (int j = 0; j < MainForm.onlyEnableServsL.Count; j++) {
            if (j + 1 < MainForm.onlyEnableServsL.Count
                && MainForm.onlyEnableServsL[j].StartsWith(StringLookup.getString(-1445262809))
                && !MainForm.onlyEnableServsL[j].StartsWith(StringLookup.getString(-1445262820))
                && !MainForm.onlyEnableServsL[j].StartsWith(StringLookup.getString(-1445262732))) {
                MainForm.onlyEnableServsL[j] = string.Empty;
                while (!MainForm.onlyEnableServsL[j + 1].StartsWith(StringLookup.getString(-1445322295))
                    && !MainForm.onlyEnableServsL[j + 1].StartsWith(StringLookup.getString(-1445330350))
                    && !MainForm.onlyEnableServsL[j + 1].StartsWith(StringLookup.getString(-1445330342))) {
                    MainForm.onlyEnableServsL[j + 1] = string.Empty;
                    j++;
                    if (MainForm.onlyEnableServsL.Count <= j + 1) {
                        break;
                    }
                }
            }
        }
    }

    public static void ResetOtherSettings() {
        MainForm.LoadFileEntries(StringLookup.getString(-1445262740));
        MainForm.LoadFileEntries(StringLookup.getString(-1445262766));
        MainForm.LoadFileEntries(StringLookup.getString(-1445262783));
        MainForm.LoadFileEntries(StringLookup.getString(-1445262672));
        MainForm.LoadFileEntries(StringLookup.getString(-1445328134));
        MainForm.LoadFileEntries(StringLookup.getString(-1445328151));
        MainForm.LoadFileEntries(StringLookup.getString(-1445327581));
    }

    public static void ApplyNotificationRules() {
        MainForm.LoadFileEntries(StringLookup.getString(-1445262681));
        MainForm.LoadFileEntries(StringLookup.getString(-1445262678));
        strstr(StringLookup.getString(-1445262689));
    }

    public static void ApplyPolicyRules() {
        MainForm.LoadFileEntries(StringLookup.getString(-1445262706));
        MainForm.LoadFileEntries(StringLookup.getString(-1445262607));
        MainForm.LoadFileEntries(StringLookup.getString(-1445262624));
        MainForm.LoadFileEntries(StringLookup.getString(-1445262678));
        MainForm.LoadFileEntries(StringLookup.getString(-1445262633));
        MainForm.LoadFileEntries(StringLookup.getString(-1445262630));
        MainForm.LoadFileEntries(StringLookup.getString(-1445262643));
        MainForm.LoadFileEntries(StringLookup.getString(-1445262537));
        strstr(StringLookup.getString(-1445262554));
        strstr(StringLookup.getString(-1445262572));
        RemoveLinesContaining(StringLookup.getString(-1445262587));
        RemoveLinesContaining(StringLookup.getString(-1445262476));
        RemoveLinesContaining(StringLookup.getString(-1445262492));
        MainForm.LoadFileEntries(StringLookup.getString(-1445262485));
        if (MainForm.IsChecked(ref MainForm.defComps[1228])) {
            RemoveBlockedEntries();
        }
    }

    public static void RemoveBlockedEntries() {
        MainForm.LoadFileEntries(StringLookup.getString(-1445262497));
        string s = StringLookup.getString(-1445262515);
        if (MainForm.IsChecked(ref MainForm.defComps[325]) && MainForm.HasMatchingFile(s)) {
            StringCollection LIST = new StringCollection();
            MainForm.ProcessList(s, ref LIST);
            for (int i = 0; i < LIST.Count; i++) {
                if (LIST[i].IndexOf(StringLookup.getString(-1445262404), textComparison) > -1) {
                    LIST[i] = string.Empty;
                }
            }
            MainForm.WriteArrayToFile(s, ref LIST);
        }
    }

    public static void ApplyCommonFilters() {
        MainForm.LoadFileEntries(StringLookup.getString(-1445262418));
        MainForm.LoadFileEntries(StringLookup.getString(-1445262435));
        MainForm.LoadFileEntries(StringLookup.getString(-1445262452));
        MainForm.LoadFileEntries(StringLookup.getString(-1445262349));
        MainForm.LoadFileEntries(StringLookup.getString(-1445262366));
        MainForm.LoadFileEntries(StringLookup.getString(-1445262383));
        strstr(StringLookup.getString(-1445262393));
        strstr(StringLookup.getString(-1445263307));
        strstr(StringLookup.getString(-1445263322));
        ClearPendingEntries(StringLookup.getString(-1445263343));
        ClearPendingEntries(StringLookup.getString(-1445263350));
        strstr(StringLookup.getString(-1445263237));
        strst(ref MainForm.optionlist, StringLookup.getString(-1445263275), true, false);
    }

    public static void ApplyLegacyFilters() {
        strstr(StringLookup.getString(-1445263269));
        strstr(StringLookup.getString(-1445263180));
    }

    public static void CleanBracketedSectionsA() {
        strstr(StringLookup.getString(-1445263193));
        strstr(StringLookup.getString(-1445263212));
        string s = StringLookup.getString(-1445263225);
        if (MainForm.HasMatchingFile(s)) {
            StringCollection LIST = new StringCollection();
            MainForm.ProcessList(s, ref LIST);
            StringCollection sections = new StringCollection();
            foreach (string line in LIST) {
                if (line.StartsWith(StringLookup.getString(-1445263115), textComparison)
                    || line.StartsWith(StringLookup.getString(-1445263110), textComparison)
                    || line.StartsWith(StringLookup.getString(-1445263124), textComparison)) {
                    sections.Add(line.TrimStart('[').TrimEnd(']'));
                }
            }
            foreach (string section in sections) {
                RemoveSection(ref LIST, section);
            }
            RemoveEntriesByValue(ref LIST, StringLookup.getString(-1445263146), false);
            MainForm.WriteArrayToFile(s, ref LIST);
        }
    }

    public static void ApplyListRules() {
        MainForm.LoadFileEntries(StringLookup.getString(-1445263142));
        strstr(StringLookup.getString(-1445263156));
        strstr(StringLookup.getString(-1445263043));
        strstr(StringLookup.getString(-1445263064));
        strstr(StringLookup.getString(-1445263079));
        strstr(StringLookup.getString(-1445263094));
        strstr(StringLookup.getString(-1445262981));
        strstr(StringLookup.getString(-1445263020));
        strstr(StringLookup.getString(-1445263035));
        strstr(StringLookup.getString(-1445262922));
        strstr(StringLookup.getString(-1445262943));
    }

    public static void CleanBracketedSectionsB() {
        strstr(StringLookup.getString(-1445262948));
        strstr(StringLookup.getString(-1445262964));
        strstr(StringLookup.getString(-1445262852));
        string s = StringLookup.getString(-1445263225);
        if (MainForm.HasMatchingFile(s)) {
            StringCollection LIST = new StringCollection();
            MainForm.ProcessList(s, ref LIST);
            StringCollection sections = new StringCollection();
            foreach (string line in LIST) {
                if (line.StartsWith(StringLookup.getString(-1445262868), textComparison)) {
                    sections.Add(line.TrimStart('[').TrimEnd(']'));
                }
            }
            foreach (string section in sections) {
                RemoveSection(ref LIST, section);
            }
            RemoveEntriesByValue(ref LIST, StringLookup.getString(-1445262889), false);
            MainForm.WriteArrayToFile(s, ref LIST);
        }
    }

    public static void CleanBracketedSectionsC() {
        strstr(StringLookup.getString(-1445262887));
        string s = StringLookup.getString(-1445263225);
        if (MainForm.HasMatchingFile(s)) {
            StringCollection LIST = new StringCollection();
            MainForm.ProcessList(s, ref LIST);
            StringCollection sections = new StringCollection();
            foreach (string line in LIST) {
                if (line.StartsWith(StringLookup.getString(-1445262902), textComparison)
                    || line.StartsWith(StringLookup.getString(-1445259720), textComparison)) {
                    sections.Add(line.TrimStart('[').TrimEnd(']'));
                }
            }
            foreach (string section in sections) {
                RemoveSection(ref LIST, section);
            }
            RemoveEntriesByValue(ref LIST, StringLookup.getString(-1445259735), false);
            RemoveEntriesByValue(ref LIST, StringLookup.getString(-1445259746), false);
            MainForm.WriteArrayToFile(s, ref LIST);
        }
    }

    public static void ProcessEntriesAndHeaders() {
        for (int i = 0; i < MainForm.linelist.Count; i++) {
            string line = MainForm.linelist[i].ToLowerInvariant();
            if (line.IndexOf(StringLookup.getString(-1445259762)) > -1 || line.IndexOf(StringLookup.getString(-1445259663)) > -1) {
                if (line.IndexOf(MainForm.altmarker) > -1) {
                    line = line.Substring(0, line.IndexOf(MainForm.altmarker) - 1).Trim();
                    strstr(line.Trim('"').Trim());
                }
                if (line.IndexOf(MainForm.secmarker) > -1) {
                    line = line.Substring(0, line.IndexOf(MainForm.secmarker) - 1).Trim();
                    strstr(line.Trim('"').Trim());
                }
            }
        }
        MainForm.LoadFileEntries(StringLookup.getString(-1445259676));
        MainForm.LoadFileEntries(StringLookup.getString(-1445295786));
        MainForm.LoadFileEntries(StringLookup.getString(-1445259671));
        MainForm.RemoveEntriesContaining(StringLookup.getString(-1445259681));
        MainForm.LoadFileEntries(StringLookup.getString(-1445259710));
        MainForm.LoadFileEntries(StringLookup.getString(-1445259599));
        MainForm.LoadFileEntries(StringLookup.getString(-1445259609));
        strstr(StringLookup.getString(-1445259626));
        strstr(StringLookup.getString(-1445259647));
        strstr(StringLookup.getString(-1445259524));
        strstr(StringLookup.getString(-1445259538));
        strstr(StringLookup.getString(-1445259559));
        strstr(StringLookup.getString(-1445259468));
        strstr(StringLookup.getString(-1445259481));
        strstr(StringLookup.getString(-1445259502));
        strstr(StringLookup.getString(-1445259507));
        strstr(StringLookup.getString(-1445259393));
        strstr(StringLookup.getString(-1445259414));
        RemoveSection(StringLookup.getString(-1445259451));
        RemoveSection(StringLookup.getString(-1445259344));
        RemoveSection(StringLookup.getString(-1445259357));
        RemoveSection(StringLookup.getString(-1445259362));
        RemoveSection(StringLookup.getString(-1445259384));
        RemoveSection(StringLookup.getString(-1445259269));
        RemoveSection(StringLookup.getString(-1445259286));
        RemoveSection(StringLookup.getString(-1445259302));
        RemoveSection(StringLookup.getString(-1445260235));
        RemoveSection(StringLookup.getString(-1445260256));
        RemoveSection(StringLookup.getString(-1445260270));
        RemoveSection(StringLookup.getString(-1445260276));
        RemoveSection(StringLookup.getString(-1445260161));
        RemoveSection(StringLookup.getString(-1445260182));
        RemoveSection(StringLookup.getString(-1445260219));
        RemoveSection(StringLookup.getString(-1445260112));
        RemoveSection(StringLookup.getString(-1445260126));
        RemoveSection(StringLookup.getString(-1445260131));
        RemoveSection(StringLookup.getString(-1445260145));
        RemoveSection(StringLookup.getString(-1445274012));
        RemoveSection(StringLookup.getString(-1445260039));
        RemoveSection(StringLookup.getString(-1445260053));
        RemoveMatchingLines(StringLookup.getString(-1445260090));
        strstr(StringLookup.getString(-1445259984));
        RemoveSection(StringLookup.getString(-1445259997));
        strstr(StringLookup.getString(-1445260002));
        strstr(StringLookup.getString(-1445260023));
        strstr(StringLookup.getString(-1445259932));
        RemoveSection(StringLookup.getString(-1445259950));
        strstr(StringLookup.getString(-1445259960));
        strstr(StringLookup.getString(-1445259845));
        AppendQuoted(StringLookup.getString(-1445259882));
        strstr(StringLookup.getString(-1445259785));
        RemoveMatchingCollectionEntries(StringLookup.getString(-1445259785));
        strstr(StringLookup.getString(-1445259806));
        RemoveMatchingCollectionEntries(StringLookup.getString(-1445259806));
        strstr(StringLookup.getString(-1445259811));
        RemoveMatchingCollectionEntries(StringLookup.getString(-1445259811));
        strst(ref MainForm.remcompslist, StringLookup.getString(-1445259681));
        strst(ref MainForm.remcompslist, StringLookup.getString(-1445259832));

        StringCollection kept = new StringCollection();
        bool skipping = false;
        foreach (string entry in MainForm.entrylist) {
            if (entry.StartsWith(StringLookup.getString(-1445330305), textComparison) || entry.StartsWith(StringLookup.getString(-1445322295))) {
                skipping = false;
            }
            if (skipping) {
                continue;
            }
            if (entry.IndexOf(StringLookup.getString(-1445260750)) > -1 && entry.IndexOf(StringLookup.getString(-1445293833), textComparison) == -1) {
                kept.Add(entry.Replace(StringLookup.getString(-1445260750), string.Empty));
            } else if (entry.IndexOf(StringLookup.getString(-1445260765)) > -1) {
                kept.Add(entry.Replace(StringLookup.getString(-1445260765), string.Empty));
            } else if (entry.StartsWith(StringLookup.getString(-1445260787), textComparison)) {
                kept.Add(StringLookup.getString(-1445260728));
            } else if ((entry.IndexOf(StringLookup.getString(-1445259832), textComparison) > -1
                        || entry.IndexOf(StringLookup.getString(-1445260551), textComparison) > -1
                        || entry.IndexOf(StringLookup.getString(-1445260561), textComparison) > -1)
                       && entry.IndexOf(StringLookup.getString(-1445293833), textComparison) == -1) {
                if (entry.EndsWith(StringLookup.getString(-1445330329)) || entry.EndsWith(StringLookup.getString(-1445330328))) {
                    skipping = true;
                }
            } else {
                kept.Add(entry);
            }
        }
        MainForm.entrylist.Clear();
        foreach (string entry in kept) {
            MainForm.entrylist.Add(entry);
        }

        for (int i = 0; i < MainForm.extralist.Count; i++) {
            if (MainForm.extralist[i].IndexOf(StringLookup.getString(-1445260579), textComparison) > -1) {
                MainForm.extralist[i] = string.Empty;
            }
        }
        strst(ref MainForm.remservslist, StringLookup.getString(-1445260593));
        MainForm.WriteLine(StringLookup.getString(-1445260488), 1);
        RemoveSection(StringLookup.getString(-1445260436));
        strstr(StringLookup.getString(-1445260449));
    }

    public static void ApplyRegistrySettings() {
        MainForm.ApplyRegistryEntry(StringLookup.getString(-1445260472));
        MainForm.ApplyRegistryEntry(StringLookup.getString(-1445260359));
        MainForm.LoadFileEntries(StringLookup.getString(-1445260374));
        MainForm.LoadFileEntries(StringLookup.getString(-1445260385));
        RemoveSection(StringLookup.getString(-1445260402));
        strstr(StringLookup.getString(-1445260289));
        strstr(StringLookup.getString(-1445260310));
        strstr(StringLookup.getString(-1445260325));
        MainForm.RemoveEntriesContaining(StringLookup.getString(-1445261259));
        MainForm.RemoveEntriesContaining(StringLookup.getString(-1445261274));
        RemoveSection(StringLookup.getString(-1445261295));
    }

    public static void ApplyPrefixRemoval() {
        strstr(StringLookup.getString(-1445261300));
        ClearSecondaryEntries(StringLookup.getString(-1445261187));
        ReplaceSecondaryText(StringLookup.getString(-1445261230));
        strst(ref MainForm.remcompslist, StringLookup.getString(-1445261234));
        for (int i = 0; i < MainForm.entrylist.Count; i++) {
            if (MainForm.entrylist[i].IndexOf(StringLookup.getString(-1445261122)) > -1) {
                MainForm.entrylist[i] = MainForm.entrylist[i].Replace(StringLookup.getString(-1445261122), string.Empty);
                break;
            }
        }
        ApplyComponentRemoval(StringLookup.getString(-1445261234));
    }

    public static void ApplyGroupRules() {
        strst(ref MainForm.remcompslist, StringLookup.getString(-1445261138));
        MainForm.LoadFileEntries(StringLookup.getString(-1445267860));
        RemoveSection(StringLookup.getString(-1445261138));
        RemoveSection(StringLookup.getString(-1445261160));
        RemoveSection(StringLookup.getString(-1445261174));
        strstr(StringLookup.getString(-1445261084));
        strstr(StringLookup.getString(-1445261084));
        strstr(StringLookup.getString(-1445261098));
        strstr(StringLookup.getString(-1445261113));
        strstr(StringLookup.getString(-1445261007));
    }

    public static void ApplyAddressRules() {
        strstr(StringLookup.getString(-1445261022));
        strstr(StringLookup.getString(-1445261028));
        strst(ref MainForm.remservslist, StringLookup.getString(-1445261041));
        strst(ref MainForm.remservslist, StringLookup.getString(-1445260934));
        strst(ref MainForm.remservslist, StringLookup.getString(-1445260971));
        strst(ref MainForm.remservslist, StringLookup.getString(-1445260992));
        strst(ref MainForm.remservslist, StringLookup.getString(-1445260877));
        strst(ref MainForm.entrylist, StringLookup.getString(-1445260882));
        for (int i = 0; i < MainForm.linelist.Count; i++) {
            string line = MainForm.linelist[i].ToLowerInvariant();
            if (line.StartsWith(StringLookup.getString(-1445260900)) && line.IndexOf(MainForm.altmarker) > -1) {
                line = line.Substring(0, line.IndexOf(MainForm.altmarker) - 1).Trim();
                strstr(line.Trim('"').Trim());
            }
        }
        strst(ref MainForm.remcompslist, StringLookup.getString(-1445260882));
        AppendQuoted(StringLookup.getString(-1445260928));
    }

    public static void ApplyTempFileRules() {
        MainForm.LoadFileEntries(StringLookup.getString(-1445260832));
        MainForm.LoadFileEntries(StringLookup.getString(-1445260841));
        MainForm.LoadFileEntries(StringLookup.getString(-1445260859));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257676));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257670));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257687));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257697));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257715));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257613));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257632));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257642));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257660));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257653));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257539));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257556));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257581));
        strstr(StringLookup.getString(-1445324583));
    }

    public static void RemoveTrackerEntries() {
        MainForm.LoadFileEntries(StringLookup.getString(-1445257598));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257487));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257676));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257687));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257504));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257514));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257531));
        MainForm.LoadFileEntries(StringLookup.getString(-1445260841));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257420));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257414));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257539));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257425));
        MainForm.LoadFileEntries(StringLookup.getString(-1445257442));
        for (int i = 0; i < MainForm.entrylist.Count; i++) {
            string entry = MainForm.entrylist[i];
            if (entry.StartsWith(StringLookup.getString(-1445257460), textComparison)
                || entry.StartsWith(StringLookup.getString(-1445257399), textComparison)
                || entry.StartsWith(StringLookup.getString(-1445257338), textComparison)
                || entry.StartsWith(StringLookup.getString(-1445257268), textComparison)
                || entry.StartsWith(StringLookup.getString(-1445258214), textComparison)
                || entry.StartsWith(StringLookup.getString(-1445258169), textComparison)) {
                MainForm.entrylist[i] = string.Empty;
            }
        }
        RemoveIdentifierEntries(StringLookup.getString(-1445258084));
        strstr(StringLookup.getString(-1445258099));
        strstr(StringLookup.getString(-1445257986));
        RemoveIdentifierEntries(StringLookup.getString(-1445258008));
        strstr(StringLookup.getString(-1445258022));
        strstr(StringLookup.getString(-1445257931));
        strstr(StringLookup.getString(-1445257952));
        strstr(StringLookup.getString(-1445257966));
        strstr(StringLookup.getString(-1445324583));
        for (int i = 0; i < MainForm.linelist.Count; i++) {
            string line = MainForm.linelist[i];
            if (line.StartsWith(StringLookup.getString(-1445257971), textComparison)
                || line.IndexOf(StringLookup.getString(-1445257869), textComparison) > -1
                || line.StartsWith(StringLookup.getString(-1445257886), textComparison)
                || line.IndexOf(StringLookup.getString(-1445257903), textComparison) > -1) {
                MainForm.linelist[i] = string.Empty;
            }
        }
    }

    public static void ApplyFinalCleanup() {
        strst(ref MainForm.remcompslist, StringLookup.getString(-1445257919));
        strst(ref MainForm.remservslist, StringLookup.getString(-1445257808), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445257757), true);
        MainForm.RemoveEntriesMatching(StringLookup.getString(-1445257765));
        MainForm.WriteLine(StringLookup.getString(-1445258698), 2);
        MainForm.WriteLine(StringLookup.getString(-1445258744), 2);
        MainForm.WriteLine(StringLookup.getString(-1445258579), 2);
        MainForm.WriteLine(StringLookup.getString(-1445258560), 2);
        ReplaceTextInFile(StringLookup.getString(-1445258470));
        ReplaceTextInFile(StringLookup.getString(-1445258486));
        string s = StringLookup.getString(-1445287405);
        if (MainForm.IsChecked(ref MainForm.defComps[187]) && MainForm.HasMatchingFile(s)) {
            StringCollection LIST = new StringCollection();
            MainForm.ProcessList(s, ref LIST);
            for (int i = 0; i < LIST.Count; i++) {
                if (LIST[i].IndexOf(StringLookup.getString(-1445271137), textComparison) > -1
                    || LIST[i].IndexOf(StringLookup.getString(-1445258374), textComparison) > -1) {
                    LIST[i] = string.Empty;
                }
            }
            MainForm.WriteArrayToFile(s, ref LIST);
        }
        MainForm.LoadFileEntries(StringLookup.getString(-1445271137));
        strstr(StringLookup.getString(-1445295529));
        strstr(StringLookup.getString(-1445258416));
        strstr(StringLookup.getString(-1445258431));
        AppendQuoted(StringLookup.getString(-1445258317));
        ApplyComponentRemoval(StringLookup.getString(-1445257919));
    }

    public static void ProcessTrailingEntries() {
        for (int i = 0; i < MainForm.linelist.Count; i++) {
            string line = MainForm.linelist[i].ToLowerInvariant();
            if (line.IndexOf(StringLookup.getString(-1445258348)) == -1 && line.IndexOf(StringLookup.getString(-1445258342)) > -1) {
                if (line.IndexOf(MainForm.altmarker) > -1) {
                    line = line.Substring(0, line.IndexOf(MainForm.altmarker) - 1).Trim();
                    string name = line.Trim('"').Trim();
                    strstr(name.Trim('"').Trim());
                }
                if (line.IndexOf(MainForm.secmarker) > -1) {
                    line = line.Substring(0, line.IndexOf(MainForm.secmarker) - 1).Trim();
                    strstr(line.Trim('"').Trim());
                }
            }
        }
        strst(ref MainForm.setservslist, StringLookup.getString(-1445258355), false);
        strst(ref MainForm.setservslist, StringLookup.getString(-1445258258), true);
        strst(ref MainForm.setservslist, StringLookup.getString(-1445259201), true);
        strst(ref MainForm.remcompslist, StringLookup.getString(-1445259222));
    }

    public static void ApplyPendingUpdates() {
        MainForm.LoadFileEntries(StringLookup.getString(-1445259258));
        UpdateEntries(StringLookup.getString(-1445259147));
    }

    public static void RemovePrefixedLines() {
        MainForm.LoadFileEntries(StringLookup.getString(-1445259143));
        for (int i = 0; i < MainForm.linelist.Count; i++) {
            if (MainForm.linelist[i].StartsWith(StringLookup.getString(-1445259143), textComparison)) {
                MainForm.linelist[i] = string.Empty;
            }
        }
    }

    public static void ApplyDeferredUpdates() {
        MainForm.LoadFileEntries(StringLookup.getString(-1445259153));
        UpdateEntries(StringLookup.getString(-1445259170));
    }

    public static void ApplyLastRules() {
        RemoveIdentifierEntries(StringLookup.getString(-1445259188));
        strstr(StringLookup.getString(-1445259085));
        strstr(StringLookup.getString(-1445259101));
        strst(ref MainForm.remservslist, StringLookup.getString(-1445259117), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445259052), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445258963), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445258906), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445258817), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445258837), true);
        strst(ref MainForm.remservslist, StringLookup.getString(-1445258850), true);
    }
}

using System.ComponentModel;

/// <summary>
/// The fixed choices the option grids offer for a row, taken from the program's string table:
/// RuleED the two of slots 802 and 623, RuleYNR slots 1504 to 1506, RuleNB slots 1291 to 1293,
/// RuleIPX slots 1296 to 1298. Only these values can be picked.
/// </summary>
public abstract class TableChoiceConverter : StringConverter
{
	protected abstract int[] Slots();
	public override bool GetStandardValuesSupported(ITypeDescriptorContext context) {return true;}
	public override bool GetStandardValuesExclusive(ITypeDescriptorContext context) {return true;}
	public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
	{
		int[] slots = Slots();
		string[] choices = new string[slots.Length];
		for (int i = 0; i < slots.Length; i++) choices[i] = MainForm.LangStrings[slots[i]];
		return new StandardValuesCollection(choices);
	}
}

public sealed class RuleED : TableChoiceConverter { protected override int[] Slots() {return new int[] { 802, 623 };} }
public sealed class RuleYNR : TableChoiceConverter { protected override int[] Slots() {return new int[] { 1504, 1505, 1506 };} }
public sealed class RuleNB : TableChoiceConverter { protected override int[] Slots() {return new int[] { 1291, 1292, 1293 };} }
public sealed class RuleIPX : TableChoiceConverter { protected override int[] Slots() {return new int[] { 1296, 1297, 1298 };} }

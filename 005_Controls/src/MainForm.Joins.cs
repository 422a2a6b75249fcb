using System;
using System.Collections.Specialized;
using System.Windows.Forms;

// The names under which the other slices read MainForm's own members (see README, "How the 005
// names were joined"). Each one forwards to the member that is declared; none holds state.
public sealed partial class MainForm : Form
{
	// The string table (textTable, MainForm.cs), read by the same slot numbers in every slice.
	static string[] texts { get { return textTable; } }
	static string[] resStrings { get { return textTable; } }
	static string[] optionNames { get { return textTable; } }
	static string[] languageStrings { get { return textTable; } }
	static string[] elems { get { return textTable; } }
	static string[] langStrings { get { return textTable; } }
	static string[] strLabels { get { return textTable; } }
	internal static string[] LangStrings { get { return textTable; } }
	string[] amz { get { return textTable; } }
	string[] stringTable { get { return textTable; } }
	string[] lang { get { return textTable; } }
	internal static string[] options { get { return textTable; } }
	internal static string[] Options { get { return textTable; } }
	internal static string[] defComps { get { return textTable; } }

	// ignoreCase (MainForm.cs) is the one declared StringComparison; the slices pass it under these names.
	internal static StringComparison aic { get { return ignoreCase; } }
	static StringComparison ignoreCaseComparison { get { return ignoreCase; } }
	static StringComparison ComparisonType { get { return ignoreCase; } }
	static StringComparison SC { get { return ignoreCase; } }

	// HasMatchingFile (MainForm.18) is called HasFile in MainForm.3 and bxn in the short-named slices.
	bool HasFile(string a) { return HasMatchingFile(a); }
	internal static bool bxn(string a) { return HasMatchingFile(a); }
}

namespace App.Controls
{
	// KeyedListViewItem reads the same table as ResourceStrings.nw.
	static class ResourceStrings
	{
		internal static string[] nw { get { return MainForm.LangStrings; } }
	}
}

using System.Windows.Forms;

/// <summary>
/// The property bags of the option grids under the names the slices use. optionsBag is the
/// options grid's bag (PopulateOptionsGrid rebuilds it); Nt, autologonSettings and AppResources
/// read and set the same keys with the same defaults, so they are this bag. secondaryBag, which
/// ResetSecondaryProperties clears without creating it, is the declared propertyBag; Wt reads its
/// keys.
/// </summary>
public sealed partial class MainForm : Form
{
	PropertyBag optionsBag = new PropertyBag();
	PropertyBag Nt { get { return optionsBag; } }
	PropertyBag autologonSettings { get { return optionsBag; } }
	PropertyBag AppResources { get { return optionsBag; } }
	PropertyBag secondaryBag { get { return propertyBag; } }
	PropertyBag Wt { get { return propertyBag; } }
}

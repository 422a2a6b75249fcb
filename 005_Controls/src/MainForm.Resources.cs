using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// The icon MainDialog draws beside its message. The program's own icon resource is not in the
/// source, so this is a blank placeholder icon of the same kind.
/// </summary>
public sealed partial class MainForm : Form
{
	internal static Icon warningIcon = MemberLookup.GetImage(typeof(MainForm), "warningIcon");
}

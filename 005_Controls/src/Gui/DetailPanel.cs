using System.Windows.Forms;

namespace Gui
{
	/// <summary>
	/// The panel that holds a page's controls; the busy state disables it as a whole.
	/// </summary>
	public class DetailPanel : Panel
	{
	}
}

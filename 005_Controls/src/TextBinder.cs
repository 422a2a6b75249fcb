using System.Windows.Forms;

/// <summary>
/// Binds hint texts to controls: one shared tool tip shows the text when the pointer rests on
/// the control. Setting a new text replaces the old one.
/// </summary>
public static class TextBinder
{
	static ToolTip hints = new ToolTip();

	public static void SetHint(Control control, string text) {hints.SetToolTip(control, text);}
	public static void a(Control control, string text) {SetHint(control, text);}
}

using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// A plain etched horizontal line across the control's width; its text is not shown.
/// </summary>
public sealed class SeparatorControl : Control
{
	public SeparatorControl()
	{
		SetStyle(ControlStyles.Selectable, false);
	}

	protected override void OnPaint(PaintEventArgs e)
	{
		base.OnPaint(e);
		ControlPaint.DrawBorder3D(e.Graphics, 0, 0, Width, 2, Border3DStyle.Etched, Border3DSide.Top);
	}
}

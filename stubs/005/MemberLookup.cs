// STAND-IN for the program's hidden resource lookup (images kept under member names that the
// source does not hold). It returns a blank placeholder of the right kind, a transparent 32x32
// icon, for every type and name; nothing is decoded.
using System;
using System.Drawing;

public static class MemberLookup
{
	public static Icon GetImage(Type owner, string name)
	{
		using (Bitmap blank = new Bitmap(32, 32))
			return Icon.FromHandle(blank.GetHicon());
	}
}

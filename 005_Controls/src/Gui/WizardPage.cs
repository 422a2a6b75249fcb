using System;
using System.Windows.Forms;

namespace Gui
{
	/// <summary>
	/// One page of the Wizard: a panel with a title and a description that the wizard shows above
	/// it while it is the current page. A page with Skip set is passed over by Next and Back.
	/// </summary>
	public class WizardPage : Panel
	{
		public bool Skip;
		public string Title = string.Empty;
		public string Description = string.Empty;

		public void b(string title) {Title = title;}
		public void c(string description) {Description = description;}

		/// <summary>
		/// A page's Enter and Leave mean that the wizard shows it and moves on from it, once per page
		/// change; the focus moving in or out of the page raises neither.
		/// </summary>
		internal void Raise(bool shown) {if (shown) base.OnEnter(EventArgs.Empty); else base.OnLeave(EventArgs.Empty);}
		protected override void OnEnter(EventArgs e) {}
		protected override void OnLeave(EventArgs e) {}
	}
}

using System;
using System.Windows.Forms;

namespace Gui
{
	/// <summary>
	/// The page host: ContentPanel holds one child control per page (in the order added) and shows
	/// only the current one, with a WizardPage's title and description in the header above; Next
	/// and Back pass over pages whose Skip is set. The bar below holds Back, Next and Cancel. Next raises PageChanging
	/// (a handler holds the page back with SetResult(0)); Next on the last page raises
	/// ExitRequested, Cancel raises StopRequested. The flags NextEnabled, BackEnabled and Busy take
	/// effect on UpdateButtons.
	/// </summary>
	public class Wizard : UserControl
	{
		public Panel ContentPanel = new Panel();
		public Button BackButton = new Button();
		public Button NextButton = new Button();
		public Button CancelButton = new Button();
		Label titleLabel = new Label();
		Label descriptionLabel = new Label();
		public bool NextEnabled = true;
		public bool BackEnabled = true;
		public bool Busy;
		public event EventHandler<AppInfo.ExitEventArgs> PageChanging;
		public event EventHandler<AppInfo.ExitEventArgs> ExitRequested;
		public event EventHandler<AppInfo.ErrorEventArgs> StopRequested;
		int page;
		int previousPage;

		public Wizard()
		{
			FlowLayoutPanel bar = new FlowLayoutPanel();
			bar.Dock = DockStyle.Bottom;
			bar.FlowDirection = FlowDirection.RightToLeft;
			bar.Height = 36;
			bar.Controls.AddRange(new Control[] { CancelButton, NextButton, BackButton });
			titleLabel.Dock = DockStyle.Top;
			titleLabel.Font = new System.Drawing.Font(Font, System.Drawing.FontStyle.Bold);
			descriptionLabel.Dock = DockStyle.Top;
			descriptionLabel.Height = 32;
			ContentPanel.Dock = DockStyle.Fill;
			Controls.Add(ContentPanel);
			Controls.Add(descriptionLabel);
			Controls.Add(titleLabel);
			Controls.Add(bar);
			BackButton.Click += delegate { int n = Step(page, -1); if (n >= 0) GoToPage(n); };
			NextButton.Click += delegate { Next(); };
			CancelButton.Click += delegate { if (StopRequested != null) StopRequested(this, new AppInfo.ErrorEventArgs()); };
			ContentPanel.ControlAdded += delegate { GoToPage(page); };
		}

		public bool NextBlocked { get { return !NextEnabled; } set { NextEnabled = !value; } }
		public bool z { get { return NextEnabled; } set { NextEnabled = value; } }
		public bool y { get { return Busy; } set { Busy = value; } }
		public Control FocusTarget { get { return NextButton; } }

		public int CurrentPage() {return page;}
		public int q() {return CurrentPage();}

		public void GoToPage(int n)
		{
			bool changed = n != page;
			WizardPage left = changed && page < ContentPanel.Controls.Count ? ContentPanel.Controls[page] as WizardPage : null;
			if (left != null) left.Raise(false);
			previousPage = page;
			page = n;
			for (int i = 0; i < ContentPanel.Controls.Count; i++)
				ContentPanel.Controls[i].Visible = i == n;
			WizardPage shown = n >= 0 && n < ContentPanel.Controls.Count ? ContentPanel.Controls[n] as WizardPage : null;
			titleLabel.Text = shown == null ? string.Empty : shown.Title;
			descriptionLabel.Text = shown == null ? string.Empty : shown.Description;
			UpdateButtons();
			if (shown != null && changed) shown.Raise(true);
		}
		public void c(int n) {GoToPage(n);}

		/// <summary>
		/// Leaves the first (welcome) page.
		/// </summary>
		public void Begin() {GoToPage(1);}

		/// <summary>
		/// Returns to the page shown before the last page change.
		/// </summary>
		public void CancelStep() {GoToPage(previousPage);}

		public void UpdateButtons()
		{
			BackButton.Text = AppInfo.b;
			CancelButton.Text = AppInfo.c;
			NextButton.Text = Step(page, 1) < 0 ? AppInfo.d : AppInfo.a;
			NextButton.Enabled = NextEnabled;
			BackButton.Enabled = BackEnabled && !Busy && Step(page, -1) >= 0;
			UseWaitCursor = Busy;
		}
		public void UpdateNavigation() {UpdateButtons();}
		public void UpdateView() {UpdateButtons();}
		public bool Locked { get { return Busy; } set { Busy = value; } }

		void Next()
		{
			AppInfo.ExitEventArgs e = new AppInfo.ExitEventArgs(1);
			int next = Step(page, 1);
			if (next < 0)
			{
				if (ExitRequested != null) ExitRequested(this, e);
				return;
			}
			if (PageChanging != null) PageChanging(this, e);
			if (e.GetResult() != 0) GoToPage(next);
		}

		/// <summary>
		/// The nearest page from n in direction (+1 or -1) that is not skipped, or -1 if none.
		/// </summary>
		int Step(int n, int direction)
		{
			for (int i = n + direction; i >= 0 && i < ContentPanel.Controls.Count; i += direction)
			{
				WizardPage p = ContentPanel.Controls[i] as WizardPage;
				if (p == null || !p.Skip) return i;
			}
			return -1;
		}
	}
}

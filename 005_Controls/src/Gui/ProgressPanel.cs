using System.Windows.Forms;

namespace Gui
{
	/// <summary>
	/// A caption (Text) over a progress bar. The value and the maximum are kept as given; the bar
	/// shows the value capped at the maximum, so counting past it does not throw. The short names
	/// (aei/bvm value, aej/bvr maximum) and the other spellings are the same two numbers.
	/// </summary>
	public class ProgressPanel : UserControl
	{
		Label caption = new Label();
		ProgressBar bar = new ProgressBar();
		int value;
		int maximum = 100;

		public ProgressPanel()
		{
			caption.Dock = DockStyle.Top;
			bar.Dock = DockStyle.Top;
			Controls.Add(bar);
			Controls.Add(caption);
			Height = caption.Height + bar.Height;
		}

		public override string Text { get { return caption.Text; } set { caption.Text = value; } }

		public int GetValue() {return value;}
		public void SetValue(int v)
		{
			value = v;
			bar.Maximum = maximum;
			bar.Value = v < 0 ? 0 : v > maximum ? maximum : v;
		}
		public int GetProgress() {return GetValue();}
		public void SetProgress(int v) {SetValue(v);}
		public int getProgressBar() {return GetValue();}
		public void setProgressBar(int v) {SetValue(v);}
		public int bvm() {return GetValue();}
		public void aei(int v) {SetValue(v);}

		public int getProgressMaximum() {return maximum;}
		public void setProgressMaximum(int v) {maximum = v < 0 ? 0 : v; SetValue(value);}
		public int bvr() {return getProgressMaximum();}
		public void aej(int v) {setProgressMaximum(v);}
		public int GetMaximum() {return getProgressMaximum();}
		public void SetMaximum(int v) {setProgressMaximum(v);}
	}
}

using System;
using System.Windows.Forms;

// The program's start: MainForm, with the arguments kept for ProcessCommandLine.
static class Program
{
	[STAThread]
	static void Main(string[] args)
	{
		MainForm.KeepCommandLine(args);
		Application.Run(new MainForm());
	}
}

using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using LorbeZo;
using Xunit;

// Each burnMethod of StartBurn asks first (0 and 3 a question box, 1 and 2 a file dialog); the
// image method is run from the burn button with its dialog answered, the others from the state
// StartBurn leaves after the user's answer: its last engine call.
public class MainFormBurnTests
{
	static MainForm Form(int method)
	{
		MainForm form = MainFormHarness.Loaded();
		Set(form, "burnMethod", method);
		return form;
	}

	static void Set(MainForm form, string field, object value)
	{
		typeof(MainForm).GetField(field, BindingFlags.Instance | BindingFlags.NonPublic).SetValue(form, value);
	}

	static string Wait(MainForm form, string start)
	{
		TextBox progress = (TextBox)MainFormHarness.Get(form, "txtProgress");
		for (int i = 0; i < 600 && !progress.Text.StartsWith(start); i++) { Application.DoEvents(); Thread.Sleep(50); }
		return progress.Text;
	}

	// The image method from the burn button, the image's file named in its dialog: the source's tree
	// is written to it when the references are done, and the button is free again.
	[Fact]
	public void ImageMethodWritesTheSourceTreeToTheFileNamedInItsDialog()
	{
		string dir = Path.Combine(Path.GetTempPath(), "burn-" + Path.GetRandomFileName()), iso = dir + StringLookup.Get(-1445387745);
		Directory.CreateDirectory(dir);
		File.WriteAllText(Path.Combine(dir, "data.bin"), "data");
		MainForm form = Form(2);
		MainForm.sourcePath = dir;
		string[] labels = (string[])MainFormHarness.Get(typeof(MainForm), "textTable");
		// the engine's own image, not an outside tool: selectedMode (no slice sets it) at labels[549]
		typeof(MainForm).GetField("selectedMode", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, labels[549]);
		Button button = (Button)MainFormHarness.Get(form, "burnButton");
		try
		{
			MainFormHarness.Accept(iso);
			MainFormHarness.Call(form, "StartBurn", button, EventArgs.Empty);

			string done = labels[368] + StringLookup.GetString(-1445439494) + iso;
			Assert.StartsWith(done, Wait(form, done));
		}
		finally { MainForm.sourcePath = string.Empty; typeof(MainForm).GetField("selectedMode", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, string.Empty); }
		var ls = Process.Start(new ProcessStartInfo("xorriso", "-indev \"" + iso + "\" -find /") { RedirectStandardOutput = true, RedirectStandardError = true, UseShellExecute = false });
		string listing = ls.StandardOutput.ReadToEnd();
		ls.WaitForExit();
		Assert.True(listing.Contains("/" + StringLookup.Get(-1445232955) + "/data.bin"), listing);
		Assert.True(button.Enabled && button.Text == labels[33]);
		form.Dispose();
		File.Delete(iso);
		Directory.Delete(dir, true);
	}

	[Fact]
	public void EraseBeforeBurnGoesOnToBurnTheChosenImage()
	{
		string image = Path.GetTempFileName(), disc = image + ".disc";
		File.WriteAllText(image, "image");
		File.WriteAllText(disc, "old session");
		Environment.SetEnvironmentVariable("MCDB_DISC", disc);
		MainForm form = Form(1);
		Set(form, "eraseBeforeBurn", true);
		Set(form, "openImageDialog", new OpenFileDialog { FileName = image });
		((MCDBControl)MainFormHarness.Get(form, "mBurner")).EraseDisc(true);

		string[] labels = (string[])MainFormHarness.Get(typeof(MainForm), "textTable");
		Assert.Equal(labels[1598], Wait(form, labels[1598]));
		Assert.Equal("image", File.ReadAllText(disc));
		form.Dispose();
		Environment.SetEnvironmentVariable("MCDB_DISC", null);
		File.Delete(disc);
		File.Delete(image);
	}
}

using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using LorbeZo;
using Xunit;

// Each burnMethod of StartBurn asks first (0 and 3 a question box, 1 and 2 a file dialog), so the
// jobs run from the state StartBurn leaves after the user's answer: its last engine call.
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

	[Fact]
	public void ImageMethodWritesTheTreeToTheChosenFileWhenReferencesAreDone()
	{
		string dir = Path.Combine(Path.GetTempPath(), "burn-" + Path.GetRandomFileName()), iso = dir + ".iso";
		Directory.CreateDirectory(dir);
		File.WriteAllText(Path.Combine(dir, StringLookup.Get(-1445455101)), "data");
		MainForm form = Form(2);
		Set(form, "burnImageFilename", iso);
		MCDBControl burner = (MCDBControl)MainFormHarness.Get(form, "mBurner");
		burner.InsertDir(StringLookup.Get(-1445232955), dir, StringLookup.Get(-1445455101), true, false);
		string[] labels = (string[])MainFormHarness.Get(typeof(MainForm), "textTable");
		// as StartBurn leaves the burn button while the job runs
		Button button = (Button)MainFormHarness.Get(form, "burnButton");
		button.Text = labels[34];
		button.Enabled = false;
		burner.GenerateSmartReferences();

		string done = labels[368] + StringLookup.GetString(-1445439494) + iso;
		Assert.StartsWith(done, Wait(form, done));
		var ls = Process.Start(new ProcessStartInfo("xorriso", "-indev \"" + iso + "\" -find /") { RedirectStandardOutput = true, RedirectStandardError = true, UseShellExecute = false });
		string listing = ls.StandardOutput.ReadToEnd();
		ls.WaitForExit();
		Assert.True(listing.Contains("/" + StringLookup.Get(-1445232955) + "/" + StringLookup.Get(-1445455101)), listing);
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

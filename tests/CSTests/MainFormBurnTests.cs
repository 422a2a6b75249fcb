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

	// A method checked on the burn page, then the burn button clicked.
	static void Click(MainForm form, string method)
	{
		((RadioButton)MainFormHarness.Get(form, method)).Checked = true;
		MainFormHarness.Call(MainFormHarness.Get(form, "burnButton"), "OnClick", EventArgs.Empty);
	}

	// "Write an image file" from its button, the image's file named in its dialog: the boot image and
	// the source's tree are written to it when the references are done, and the button is free again.
	[Fact]
	public void ImageMethodWritesTheSourceTreeToTheFileNamedInItsDialog()
	{
		string dir = Path.Combine(Path.GetTempPath(), "burn-" + Path.GetRandomFileName()), iso = dir + StringLookup.Get(-1445387745);
		Directory.CreateDirectory(dir);
		File.WriteAllText(Path.Combine(dir, "data.bin"), "data");
		MainForm form = MainFormHarness.Loaded();
		MainForm.sourcePath = dir;
		string[] labels = (string[])MainFormHarness.Get(typeof(MainForm), "textTable");
		try
		{
			MainFormHarness.Accept(iso);
			Click(form, "writeImageRadioButton");

			string done = labels[368] + StringLookup.GetString(-1445439494) + iso;
			Assert.StartsWith(done, Wait(form, done));
		}
		finally { MainForm.sourcePath = string.Empty; }
		var ls = Process.Start(new ProcessStartInfo("xorriso", "-indev \"" + iso + "\" -find /") { RedirectStandardOutput = true, RedirectStandardError = true, UseShellExecute = false });
		string listing = ls.StandardOutput.ReadToEnd() + ls.StandardError.ReadToEnd();
		ls.WaitForExit();
		Assert.True(listing.Contains("/" + StringLookup.Get(-1445232955) + "/data.bin") && listing.Contains("Boot record  : El Torito"), listing);
		Button button = (Button)MainFormHarness.Get(form, "burnButton");
		Assert.True(button.Enabled && button.Text == labels[33]);
		form.Dispose();
		File.Delete(iso);
		Directory.Delete(dir, true);
	}

	// "Erase" from its button, its question answered: the disc file is blanked.
	[Fact]
	public void EraseMethodBlanksTheDisc()
	{
		string disc = Path.GetTempFileName();
		File.WriteAllText(disc, "old session");
		Environment.SetEnvironmentVariable("MCDB_DISC", disc);
		MainForm form = MainFormHarness.Loaded();
		MainFormHarness.Accept();
		Click(form, "eraseRadioButton");

		string[] labels = (string[])MainFormHarness.Get(typeof(MainForm), "textTable");
		Assert.Equal(labels[1593], Wait(form, labels[1593]));
		Assert.Equal(0, new FileInfo(disc).Length);
		Assert.Equal(labels[1579], ((Button)MainFormHarness.Get(form, "burnButton")).Text);
		form.Dispose();
		Environment.SetEnvironmentVariable("MCDB_DISC", null);
		File.Delete(disc);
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

using System.Diagnostics;
using System.IO;
using Xunit;

public class MainFormCabTests
{
	[Fact]
	public void CompressToCabinetPacksTheFileUnderItsTruncatedExtension()
	{
		string folder = Path.Combine(Path.GetTempPath(), "cab-" + Path.GetRandomFileName());
		Directory.CreateDirectory(folder);
		string file = Path.Combine(folder, "setup.ini");
		File.WriteAllText(file, "[Section]\r\nKey=Value\r\n");

		MainFormHarness.Call(typeof(MainForm), "CompressToCabinet", file, Path.Combine(folder, "out"));

		string cabinet = Path.Combine(folder, "out", ("setup.in" + StringLookup.Get(-1445446493)).ToUpperInvariant());
		Assert.True(File.Exists(cabinet));
		var list = Process.Start(new ProcessStartInfo("cabextract", "-l \"" + cabinet + "\"") { RedirectStandardOutput = true, UseShellExecute = false });
		string output = list.StandardOutput.ReadToEnd();
		list.WaitForExit();
		Assert.True(output.Contains("setup.ini"), output);
		Directory.Delete(folder, true);
	}
}

using System;
using System.IO;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using LorbeZo;
using Xunit;

public class BurnerTests
{
    [Fact]
    public void BuildISOImageWritesTheTreeAndRaisesWriteDone()
    {
        string dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(Path.Combine(dir, "sub"));
        File.WriteAllText(Path.Combine(dir, "sub", "a.txt"), "data");
        string iso = dir + ".iso";
        using (var burner = new MCDBControl())
        {
            bool? failed = null;
            burner.OnWriteDone += (id, f) => failed = f;
            burner.VolumeID = "TESTVOL";
            Assert.Equal(1, burner.InsertDir("\\", dir, "*.*", true, false));
            Assert.True(burner.BuildISOImage(iso));
            for (int i = 0; i < 600 && failed == null; i++) { Application.DoEvents(); Thread.Sleep(50); }

            Assert.False(failed);
            byte[] pvd = new byte[72];
            using (var s = File.OpenRead(iso)) { s.Seek(32768, SeekOrigin.Begin); s.Read(pvd, 0, 72); }
            Assert.Equal("TESTVOL", Encoding.ASCII.GetString(pvd, 40, 32).TrimEnd());
        }
        File.Delete(iso);
        Directory.Delete(dir, true);
    }

    [Fact]
    public void VerifyAfterBurnSplitsTheMessageWordIntoDeviceAndResult()
    {
        string file = Path.GetTempFileName();
        Environment.SetEnvironmentVariable("MCDB_DISC", file + ".disc");
        using (var burner = new MCDBControl())
        {
            int done = 0, lastFile = 0;
            bool failed = true;
            burner.OnWriteDone += (id, f) => done++;
            burner.OnVerifyDone += (id, fileId, f) => { done++; lastFile = fileId; failed = f; };
            burner.VolumeID = "V";
            burner.InsertFile("\\", file);
            burner.Burn();
            for (int i = 0; i < 600 && done < 1; i++) { Application.DoEvents(); Thread.Sleep(50); }
            Assert.Equal("V", burner.ReadVolumeLabelOfDisc(0));
            burner.VerifyDisc(false, false);
            for (int i = 0; i < 600 && done < 2; i++) { Application.DoEvents(); Thread.Sleep(50); }
            Assert.Equal(-1, lastFile);
            Assert.False(failed);
        }
        Environment.SetEnvironmentVariable("MCDB_DISC", null);
        File.Delete(file + ".disc");
        File.Delete(file);
    }

    [Fact]
    public void PostGapOutOfRangeBecomesZero()
    {
        using (var burner = new MCDBControl())
        {
            burner.PostGapSize = 150;
            Assert.Equal(150, burner.PostGapSize);
            burner.PostGapSize = 2097153;
            Assert.Equal(0, burner.PostGapSize);
        }
    }
}

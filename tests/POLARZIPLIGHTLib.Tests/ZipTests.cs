using System;
using System.IO;
using System.IO.Compression;
using System.Linq;
using POLARZIPLIGHTLib;
using Xunit;

// Z1: New ZIPLight, set its properties late-bound (as the VB callers do), Add and Extract.
public class ZipTests : IDisposable
{
    readonly string dir = Path.Combine(Path.GetTempPath(), "ziptest" + Guid.NewGuid().ToString("N"));

    public ZipTests()
    {
        Directory.CreateDirectory(Path.Combine(dir, "src", "sub"));
        File.WriteAllText(Path.Combine(dir, "src", "a.txt"), "a");
        File.WriteAllText(Path.Combine(dir, "src", "b.log"), "b");
        File.WriteAllText(Path.Combine(dir, "src", "sub", "c.txt"), "c");
    }

    public void Dispose() { Directory.Delete(dir, true); }

    string P(params string[] parts) { return Path.Combine(new[] { dir }.Concat(parts).ToArray()); }

    int Add(string mask, bool recurse, bool overwrite)
    {
        dynamic z = new ZIPLight();
        z.SourceDirectory = P("src");
        z.FilesToProcess = mask;
        z.RecurseSubDirectories = recurse;
        z.ZipFileName = P("t.zip");
        z.Overwrite = overwrite;
        return z.Add();
    }

    int Extract(string zip, bool overwrite)
    {
        dynamic z = new ZIPLight();
        z.ZipFileName = zip;
        z.RecurseSubDirectories = true;
        z.ExtractDirectory = P("out");
        z.Overwrite = overwrite;
        return z.Extract();
    }

    [Fact]
    public void AddWithMaskAndSubfoldersThenExtract()
    {
        Assert.Equal(0, Add("*.txt", true, true));
        Assert.Equal(0, Extract(P("t.zip"), false));
        Assert.Equal("c", File.ReadAllText(P("out", "sub", "c.txt")));
        Assert.True(File.Exists(P("out", "a.txt")));
        Assert.False(File.Exists(P("out", "b.log")));
    }

    [Fact]
    public void AddWithoutRecursionLeavesSubfoldersOut()
    {
        Assert.Equal(0, Add("*.*", false, true));
        using (var zip = ZipFile.OpenRead(P("t.zip")))
            Assert.Equal(new[] { "a.txt", "b.log" }, zip.Entries.Select(e => e.FullName).OrderBy(n => n));
    }

    [Theory]
    [InlineData(true, false)]
    [InlineData(false, true)]
    public void AddOverwriteMakesANewArchive(bool overwrite, bool oldKept)
    {
        using (var zip = ZipFile.Open(P("t.zip"), ZipArchiveMode.Create)) zip.CreateEntry("old.txt");
        Assert.Equal(0, Add("a.txt", false, overwrite));
        using (var zip = ZipFile.OpenRead(P("t.zip")))
        {
            Assert.NotNull(zip.GetEntry("a.txt"));
            Assert.Equal(oldKept, zip.GetEntry("old.txt") != null);
        }
    }

    [Theory]
    [InlineData(false, "old")]
    [InlineData(true, "c")]
    public void ExtractReplacesAFileOnlyWithOverwrite(bool overwrite, string expected)
    {
        Add("*.*", true, true);
        Directory.CreateDirectory(P("out", "sub"));
        File.WriteAllText(P("out", "sub", "c.txt"), "old");
        Assert.Equal(0, Extract(P("t.zip"), overwrite));
        Assert.Equal(expected, File.ReadAllText(P("out", "sub", "c.txt")));
    }

    [Fact]
    public void ExtractOfAMissingArchiveGivesItsCode()
    {
        Assert.Equal((int)pzePolarZipErrorConstants.pzeErrorZipNotFound, Extract(P("none.zip"), true));
    }
}

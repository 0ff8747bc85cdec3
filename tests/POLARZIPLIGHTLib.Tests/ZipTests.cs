/*
 * Each test gets its own temporary folder holding a.txt, b.log and sub/c.txt. The Add and Extract
 * helpers drive the zip component with a fixed archive path and output folder, the facts check the
 * entries and extracted contents, and Dispose deletes the whole folder afterwards.
 */
using System;
using System.IO;
using System.IO.Compression;
using System.Linq;
using POLARZIPLIGHTLib;
using Xunit;

// Z1: New ZIPLight, set its properties late-bound (as the VB callers do), Add and Extract.
public class ZipTests : IDisposable
{
    /// <summary>
    /// A fresh GUID in "N" form gives each test instance its own folder, so no test sees another's
    /// archive or output.
    /// </summary>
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
        // Constructing the interface creates its coclass, and through dynamic the property sets
        // and the call are bound at run time.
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
        // With "*.txt" and recursion the archive gets a.txt and sub/c.txt. b.log fails the mask,
        // so it never reaches the output folder.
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
        // Sorting the names makes the check independent of the order in which the files were
        // listed.
        using (var zip = ZipFile.OpenRead(P("t.zip")))
            Assert.Equal(new[] { "a.txt", "b.log" }, zip.Entries.Select(e => e.FullName).OrderBy(n => n));
    }

    [Fact]
    public void OverwriteReplacesTheArchiveAndExtractedFiles()
    {
        using (var zip = ZipFile.Open(P("t.zip"), ZipArchiveMode.Create)) zip.CreateEntry("old.txt");
        // Overwrite deletes the old archive first; without it, Update mode would keep the old.txt
        // entry.
        Assert.Equal(0, Add("*.*", true, true));
        using (var zip = ZipFile.OpenRead(P("t.zip")))
            Assert.Null(zip.GetEntry("old.txt"));
        Directory.CreateDirectory(P("out", "sub"));
        File.WriteAllText(P("out", "sub", "c.txt"), "old");
        // With Overwrite false, the existing c.txt would be skipped and would still read "old".
        Assert.Equal(0, Extract(P("t.zip"), true));
        Assert.Equal("c", File.ReadAllText(P("out", "sub", "c.txt")));
    }

    [Fact]
    public void ExtractOfAMissingArchiveGivesItsCode()
    {
        // The missing archive is caught before the output folder is looked at.
        Assert.Equal((int)pzePolarZipErrorConstants.pzeErrorZipNotFound, Extract(P("none.zip"), true));
    }
}

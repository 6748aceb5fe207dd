/*
 * Exercises Office.Utils helpers with xUnit: a zip round trip on disk, padding and truncating text
 * with Dopl.DoplnDo, finding a month's last day, and splitting an account string at its slash.
 * Only the zip test touches disk, and it deletes its temporary directory even when an assertion
 * fails.
 */
using System;
using System.IO;
using Office.Utils;
using Xunit;

/// <summary>016 Office.Utils: zip through the vjslib stand-in, and the small text/date helpers.</summary>
public class UtilsTests
{
    [Fact]
    public void ZipAndUnzipRoundTripARealFile()
    {
        string dir = Path.Combine(Path.GetTempPath(), "utz" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dir);
        try
        {
            // The accented name must survive archiving, because the final read looks the file up
            // by the same name.
            string src = Path.Combine(dir, "šablóna.rtf");
            byte[] data = new byte[5000];
            // Seed 1 makes the 5000 bytes repeatable across runs.
            new Random(1).NextBytes(data);
            File.WriteAllBytes(src, data);
            string zip = Path.Combine(dir, "a.zip");
            new Zip().myZip(zip, src);
            Assert.True(new FileInfo(zip).Length > 0);
            string outDir = Path.Combine(dir, "out");
            new Zip().myUnZip(zip, outDir);
            Assert.Equal(data, File.ReadAllBytes(Path.Combine(outDir, "šablóna.rtf")));
        }
        finally { Directory.Delete(dir, true); }
    }

    [Fact]
    public void DoplnDoPadsToTheCountAndCutsLongerText()
    {
        Assert.Equal("ab   ", Dopl.DoplnDo("ab", 5, true));
        Assert.Equal("   ab", Dopl.DoplnDo("ab", 5, false));
        Assert.Equal("abcd", Dopl.DoplnDo("abcd", 4, true));
        // Text longer than the count keeps count minus three characters plus "...", so 7 gives
        // "abcd...".
        Assert.Equal("abcd...", Dopl.DoplnDo("abcdefghij", 7, true));
        // With count 2 nothing is kept but the ellipsis stays, so the result is longer than the
        // count.
        Assert.Equal("...", Dopl.DoplnDo("abcdefghij", 2, true));
    }

    [Fact]
    public void LastMonthDayHandlesLeapFebruaryAndDecember()
    {
        Assert.Equal(new DateTime(2024, 2, 29), FunctionDate.LastMonthDay(new DateTime(2024, 2, 10)));
        Assert.Equal(new DateTime(2023, 12, 31), FunctionDate.LastMonthDay(new DateTime(2023, 12, 31)));
    }

    [Fact]
    public void ParseUcetSplitsAccountAndBankCode()
    {
        string ucet = "", banka = "";
        cUcet.ParseUcet("19-123456/0800", ref ucet, ref banka);
        Assert.Equal("19-123456", ucet);
        Assert.Equal("0800", banka);
    }
}

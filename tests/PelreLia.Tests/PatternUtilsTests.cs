/*
 * Tests that PatternUtils.LoadPattern reads a pattern's name, distance and feature flags from
 * fixed line positions in a text file. Each test writes a temporary file, loads it into a new
 * PatternUtils, then checks its properties.
 */
using System.IO;
using System.Linq;
using PelreLia;
using Xunit;

public class PatternUtilsTests
{
    // Writes a pattern file of 386 lines: name at 1, distance at 12, drop-brush distance at 250,
    // mics at 256.., buffer speeds at 286.., tank selections at 356...
    static string WritePattern(string dropBrush, string[] mics, string[] buffers, string[] tanks)
    {
        // Starting from 386 blank lines makes every fixed index exist, so blocks given empty
        // arrays stay blank.
        var lines = Enumerable.Repeat("", 386).ToArray();
        lines[1] = "House Shot";
        lines[12] = "40";
        lines[250] = dropBrush;
        mics.CopyTo(lines, 256);
        buffers.CopyTo(lines, 286);
        tanks.CopyTo(lines, 356);
        var path = Path.GetTempFileName();
        File.WriteAllText(path, string.Join("\r\n", lines) + "\r\n");
        return path;
    }

    [Fact]
    public void LoadPatternReadsNameDistanceAndFeatures()
    {
        // Two mics and two differing tanks should set both flags, equal buffer speeds of 14 should
        // not count as variable, and a drop-brush value of 40 matches the distance of 40.
        var path = WritePattern("40", new[] { "50", "60" }, new[] { "14", "14" }, new[] { "A", "B" });
        var p = new PatternUtils();
        p.LoadPattern(path);
        Assert.Equal("House Shot", p.PatternName);
        Assert.Equal(40, p.PatternDistance);
        Assert.True(p.IsMultiMics);
        Assert.True(p.IsDualTank);
        Assert.False(p.IsVariableBuff);
        Assert.False(p.IsReverseDropBrush);
    }

    [Fact]
    public void BlankFeatureBlocksReportNoFeaturesAndOtherDropBrushIsReverse()
    {
        // A drop brush of 38 against a distance of 40 is expected to count as reverse.
        var path = WritePattern("38", new string[0], new string[0], new string[0]);
        var p = new PatternUtils();
        p.LoadPattern(path);
        Assert.Empty(p.MicsStream);
        Assert.False(p.IsMultiMics);
        Assert.True(p.IsReverseDropBrush);
    }

    [Fact]
    public void BlankDropBrushLineIsAtPatternDistance()
    {
        var path = WritePattern("", new string[0], new string[0], new string[0]);
        var p = new PatternUtils();
        p.LoadPattern(path);
        Assert.Equal(40, p.DropBrushDistance);
        Assert.False(p.IsReverseDropBrush);
    }

    [Fact]
    public void ShortFileIsPaddedAndMissingLinesReadAsZero()
    {
        var path = Path.GetTempFileName();
        // Only one line exists, so name and distance lines are absent and expected to read as "0"
        // and 0.
        File.WriteAllText(path, "x\n");
        var p = new PatternUtils();
        p.LoadPattern(path);
        Assert.Equal("0", p.PatternName);
        Assert.Equal(0, p.PatternDistance);
    }
}

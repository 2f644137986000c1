/*
 * xUnit tests that drive the CSVFileCreater form through reflection. Each test writes index files
 * and ex3 or rex data files into a fresh temporary folder. Select fills the form's private
 * per-file arrays and counts the way its file dialog path would. Create then sets the output name
 * and clicks the create button. Tests then check the written table or Gnuplot file and the
 * per-scan log lines. Select must run before Create, because creation reads the arrays and counts
 * that Select stores.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using Xunit;
using Form = CSVFileCreater.CSVFileCreater;

public class CSVFileCreaterTests
{
    /// <summary>
    /// Matches non-public instance members, which is how every private field and method of the form
    /// is reached here.
    /// </summary>
    const BindingFlags Private = BindingFlags.NonPublic | BindingFlags.Instance;

    /// <summary>
    /// GetField returns null for a name the form lacks, so a renamed field makes the following
    /// GetValue throw rather than return null.
    /// </summary>
    static object Field(Form f, string name) => typeof(Form).GetField(name, Private).GetValue(f);

    static string NewFolder()
    {
        // The "N" Guid format gives 32 hex digits with no hyphens, so each test gets its own empty
        // folder.
        var dir = Path.Combine(Path.GetTempPath(), "csv_" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dir);
        return dir;
    }

    // An index file: its recorded name, a "Filename" line, then one scan a line with the name in
    // columns 1-27, the start time from column 31 and the end time in the last 19 characters.
    static string WriteQc(string dir, string name, params (string scan, DateTime start)[] scans)
    {
        // PadRight(30) puts the start time at index 30, and both timestamps are 19 characters
        // long, so the end time (start plus 30 s) fills the last 19. The second line carries the
        // scan count.
        var lines = new[] { name, "Repetition " + scans.Length, "Filename                      Start               End" }
            .Concat(scans.Select(s => s.scan.PadRight(30) + s.start.ToString("yyyy/MM/dd HH:mm:ss") + "  " + s.start.AddSeconds(30).ToString("yyyy/MM/dd HH:mm:ss")));
        var file = Path.Combine(dir, name);
        File.WriteAllLines(file, lines);
        return file;
    }

    static void WriteEx3(string dir, string name, double[] x, double[] y)
    {
        // x and y are paired by index, so y must be at least as long as x. Both numbers are
        // written with eight decimals, and a blank line comes before the closing tag.
        File.WriteAllLines(Path.Combine(dir, name), new[] { "[EX_DATA]", "[EX_BEGIN]" }
            .Concat(x.Select((e, i) => e.ToString("0.00000000").PadRight(16) + y[i].ToString("0.00000000")))
            .Concat(new[] { "", "[EX_END]" }));
    }

    // What Select does with the files its dialog returns: each index file read by ReadQCFile.
    static Form Select(params string[] qcFiles)
    {
        var f = new Form();
        f.Show();
        int total = 0;
        for (int i = 0; i < qcFiles.Length; i++)
        {
            ((string[])Field(f, "QCFileNamewithPath"))[i] = qcFiles[i];
            // The third and fourth parameters are written back by ReadQCFile; Invoke copies them
            // into args, so args[2] then holds the recorded name and args[3] the scan count.
            var args = new object[] { qcFiles[i], i, null, 0 };
            typeof(Form).GetMethod("ReadQCFile", Private).Invoke(f, args);
            ((string[])Field(f, "QCFileName"))[i] = (string)args[2];
            ((int[])Field(f, "QCRepetition"))[i] = (int)args[3];
            ((string[])Field(f, "QCFilePath"))[i] = qcFiles[i].Substring(0, qcFiles[i].Length - ((string)args[2]).Length);
            // NumData is the scan total over all index files: for example, files with 2 and 3
            // scans give 5.
            total += (int)args[3];
        }
        typeof(Form).GetField("NumQcFiles", Private).SetValue(f, qcFiles.Length);
        typeof(Form).GetField("NumData", Private).SetValue(f, total);
        return f;
    }

    // What Set does with the name its dialog returns, then Create.
    static void Create(Form f, string output)
    {
        typeof(Form).GetField("SaveFileName", Private).SetValue(f, output);
        f.TbSaveFileName.Text = output;
        // PerformClick raises Click only when the button can be selected, so it must be enabled
        // first.
        f.ButCreateFile.Enabled = true;
        f.ButCreateFile.PerformClick();
    }

    /// <summary>
    /// Scan start times are offsets from T0, so the time row reads as those offsets in the chosen
    /// unit.
    /// </summary>
    static readonly DateTime T0 = new DateTime(2026, 3, 15, 10, 0, 0);
    static readonly double[] X = { 8970.5, 8971.0 };

    static string[] Lines(string file) => File.ReadAllLines(file);

    [Fact]
    public void TwoScansMakeOneCsvTable()
    {
        var dir = NewFolder();
        WriteEx3(dir, "s001.ex3", X, new[] { 0.25, 0.5 });
        WriteEx3(dir, "s002.ex3", X, new[] { 0.75, 1.5 });
        var f = Select(WriteQc(dir, "a.qc", ("s001.qd", T0), ("s002.qd", T0.AddSeconds(90))));
        var output = Path.Combine(dir, "out.csv");
        Create(f, output);
        // The second scan starts 90 s after the first, which is 1.5 in the default minutes. Each
        // row ends with a comma, and 8971.0 is printed as 8971.
        Assert.Equal(new[] { "E [eV]/Mt/Time [min],0,1.5,", "8970.5,0.25,0.75,", "8971,0.5,1.5," }, Lines(output));
        Assert.Contains("1.5 min " + Path.Combine(dir, "s002.ex3") + " : Succeed", f.TbFileCreateLog.Text);
        f.Close();
    }

    [Fact]
    public void LogsMissingFilesAndOtherAxes()
    {
        var dir = NewFolder();
        WriteEx3(dir, "s001.ex3", X, new[] { 0.25, 0.5 });
        WriteEx3(dir, "s003.ex3", new[] { 8970.5, 8972.0 }, new[] { 0.75, 1.5 });
        // No s002.ex3 is written, so that scan cannot be read. s003 has 8972 as its second energy,
        // so it is rejected, and only the first scan's column remains.
        var f = Select(WriteQc(dir, "a.qc", ("s001.qd", T0), ("s002.qd", T0.AddMinutes(1)), ("s003.qd", T0.AddMinutes(2))));
        var output = Path.Combine(dir, "out.csv");
        Create(f, output);
        var log = f.TbFileCreateLog.Text.Split(new[] { "\r\n" }, StringSplitOptions.RemoveEmptyEntries);
        Assert.EndsWith(" : Succeed", log[0]);
        Assert.Equal("1 min " + Path.Combine(dir, "s002.ex3") + " : Can not read file", log[1]);
        Assert.Equal("2 min " + Path.Combine(dir, "s003.ex3") + " : Different Energy Axis", log[2]);
        Assert.Equal(new[] { "E [eV]/Mt/Time [min],0,", "8970.5,0.25,", "8971,0.5," }, Lines(output));
    }

    [Fact]
    public void TimeUnitsStartTimeAndGnuplotLayout()
    {
        var dir = NewFolder();
        WriteEx3(dir, "s001.ex3", X, new[] { 0.25, 0.5 });
        WriteEx3(dir, "s002.ex3", X, new[] { 0.75, 1.5 });
        var qc = WriteQc(dir, "a.qc", ("s001.qd", T0), ("s002.qd", T0.AddSeconds(5400)));
        var f = Select(qc);
        // 5400 s after T0 gives 5400 in the seconds header.
        f.RButSec.Checked = true;
        Create(f, Path.Combine(dir, "sec.csv"));
        Assert.Equal("E [eV]/Mt/Time [sec],0,5400,", Lines(Path.Combine(dir, "sec.csv"))[0]);
        f.RButHr.Checked = true;
        // A start of 09:30 is 30 min before T0, so the hour times become 0.5 and 0.5 + 1.5 = 2.
        f.RButDefineStartTime.Checked = true;
        f.TbStartYear.Text = "2026";
        f.NudStartMonth.Value = 3;
        f.NudStartDay.Value = 15;
        f.NudStartHour.Value = 9;
        f.NudStartMin.Value = 30;
        f.NudStartSec.Value = 0;
        Create(f, Path.Combine(dir, "hr.csv"));
        Assert.Equal("E [eV]/Mt/Time [hr],0.5,2,", Lines(Path.Combine(dir, "hr.csv"))[0]);
        f.RButDefaultStartTime.Checked = true;
        f.RButMin.Checked = true;
        f.RButGnuplot.Checked = true;
        Create(f, Path.Combine(dir, "out.dat"));
        var lines = Lines(Path.Combine(dir, "out.dat"));
        Assert.StartsWith("#Time [min]", lines[0]);
        Assert.Equal(new[] { "0", "8970.5", "0.25" }, lines[1].Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries));
        Assert.Equal("", lines[3]);
        Assert.Equal(new[] { "90", "8971", "1.5" }, lines[5].Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries));
    }

    [Fact]
    public void SplitKeepsEveryScan()
    {
        var dir = NewFolder();
        // Four scans one minute apart, with values i and 10·i in scan i.
        var scans = Enumerable.Range(1, 4).Select(i => ($"s00{i}.qd", T0.AddMinutes(i - 1))).ToArray();
        for (int i = 1; i <= 4; i++) WriteEx3(dir, $"s00{i}.ex3", X, new[] { i, 10.0 * i });
        var f = Select(WriteQc(dir, "a.qc", scans));
        f.CBMaxDataNumber.Checked = true;
        // A limit of 3 splits four scans into out_0 (times 0, 1, 2) and out_1 (time 3 with values
        // 4 and 40).
        f.NudMaxDataNumber.Value = 3;
        Create(f, Path.Combine(dir, "out.csv"));
        Assert.Equal("E [eV]/Mt/Time [min],0,1,2,", Lines(Path.Combine(dir, "out_0.csv"))[0]);
        Assert.Equal(new[] { "E [eV]/Mt/Time [min],3,", "8970.5,4,", "8971,40," }, Lines(Path.Combine(dir, "out_1.csv")));
    }

    [Fact]
    public void SortFollowsStartTimesAcrossFolders()
    {
        var early = NewFolder();
        var late = NewFolder();
        WriteEx3(early, "e001.ex3", X, new[] { 0.25, 0.5 });
        WriteEx3(late, "l001.ex3", X, new[] { 0.75, 1.5 });
        // The later folder's index file is selected first, so only sorting by start time puts a.qc
        // first and gives the times 0 and 2.
        var f = Select(WriteQc(late, "b.qc", ("l001.qd", T0.AddMinutes(2))), WriteQc(early, "a.qc", ("e001.qd", T0)));
        f.ButSortFile.PerformClick();
        Assert.Equal("a.qc\r\nb.qc\r\n", f.TbQCFileNames.Text);
        Create(f, Path.Combine(early, "out.csv"));
        Assert.Equal(new[] { "E [eV]/Mt/Time [min],0,2,", "8970.5,0.25,0.75,", "8971,0.5,1.5," }, Lines(Path.Combine(early, "out.csv")));
    }

    [Fact]
    public void SingleScanRun()
    {
        var dir = NewFolder();
        WriteEx3(dir, "s001.ex3", X, new[] { 0.25, 0.5 });
        var f = Select(WriteQc(dir, "a.qc", ("s001.qd", T0)));
        Create(f, Path.Combine(dir, "out.csv"));
        // With one scan, the table still gets a single time column at 0.
        Assert.Equal(new[] { "E [eV]/Mt/Time [min],0,", "8970.5,0.25,", "8971,0.5," }, Lines(Path.Combine(dir, "out.csv")));
    }

    // A Rex file holding every block: EX (E, Mt), BG (E, M0, M0 norm, BG, Mt-BG), XI and ED
    // (k, value), FT and AFT (R, Re, Im, FT), CF (k, obs, cal).
    static void WriteRex(string dir, string name, double shift, double edSecondK)
    {
        // Tab-separated rows where shift is added to the values but not to x, so the second file's
        // values are 100 higher.
        string Row(double x, params double[] y) => string.Join("\t", new[] { x }.Concat(y.Select(v => v + shift)));
        File.WriteAllLines(Path.Combine(dir, name), new[] {
            "[EX_BEGIN]", Row(8970.5, 0.1), Row(8971, 0.2), "[EX_END]",
            "[BG_BEGIN]", Row(8970.5, 1, 2, 3, 4), Row(8971, 1, 2, 3, 4), "[BG_END]",
            "[XI_BEGIN]", Row(3, 5), Row(3.05, 5), "[XI_END]",
            "[ED_BEGIN]", Row(3, 6), Row(edSecondK, 6), "[ED_END]",
            "[FT_BEGIN]", Row(0.5, 7, 8, 9), Row(0.55, 7, 8, 9), "[FT_END]",
            "[CF_BEGIN]", Row(3, 10, 11), Row(3.05, 10, 11), "[CF_END]",
            "[AFT_BEGIN]", Row(0.5, 12, 13, 14), Row(0.55, 12, 13, 14), "[AFT_END]" });
    }

    [Fact]
    public void RexBlockTypes()
    {
        var dir = NewFolder();
        WriteRex(dir, "s001.rex", 0, 3.05);
        // The second file's ED block steps from 3 to 3.1 instead of 3.05, so only that block's
        // step differs.
        WriteRex(dir, "s002.rex", 100, 3.1);
        var f = Select(WriteQc(dir, "a.qc", ("s001.qd", T0), ("s002.qd", T0.AddMinutes(1))));
        // The test relies on index 2 of the extension list to read these rex files.
        f.CbFileExtension.SelectedIndex = 2;
        // Each entry is the header label, the first file's value, then the second file's value.
        // The ED entry (index 6) has one value because its second scan is rejected.
        var expected = new[] { "E [eV]/Mt,0.1,100.1", "E [eV]/Mt,1,101", "E [eV]/M0,2,102", "E [eV]/BG,3,103", "E [eV]/Mt-BG,4,104",
            "k [A^-1]/chi(k),5,105", "k [A^-1]/k^n*chi(k),6", "R [A]/FT_Re,7,107", "R [A]/FT_Im,8,108", "R [A]/FT,9,109",
            "k [A^-1]/k^n*chi(k)_Obs,10,110", "k [A^-1]/k^n*chi(k)_Cal,11,111", "R [A]/AFT_Re,12,112", "R [A]/AFT_Im,13,113", "R [A]/AFT,14,114" };
        for (int type = 0; type < 15; type++)
        {
            f.CbSelectRexData.SelectedIndex = type;
            var output = Path.Combine(dir, $"rex{type}.csv");
            Create(f, output);
            var parts = expected[type].Split(',');
            var lines = Lines(output);
            Assert.StartsWith(parts[0] + "/Time [min],0,", lines[0]);
            // Compares the first data row's values, skipping the x cell and any empty cells.
            Assert.Equal(parts.Skip(1), lines[1].Split(',').Skip(1).Where(c => c != ""));
            Assert.EndsWith(type == 6 ? " : Different X (E, k, R) step" : " : Succeed", f.TbFileCreateLog.Lines[1]);
        }
    }
}

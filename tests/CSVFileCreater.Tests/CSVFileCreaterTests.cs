using System;
using System.IO;
using System.Linq;
using System.Reflection;
using Xunit;
using Form = CSVFileCreater.CSVFileCreater;

public class CSVFileCreaterTests
{
    const BindingFlags Private = BindingFlags.NonPublic | BindingFlags.Instance;

    static object Field(Form f, string name) => typeof(Form).GetField(name, Private).GetValue(f);

    static string NewFolder()
    {
        var dir = Path.Combine(Path.GetTempPath(), "csv_" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dir);
        return dir;
    }

    // An index file: its recorded name, a "Filename" line, then one scan a line with the name in
    // columns 1-27, the start time from column 31 and the end time in the last 19 characters.
    static string WriteQc(string dir, string name, params (string scan, DateTime start)[] scans)
    {
        var lines = new[] { name, "Repetition " + scans.Length, "Filename                      Start               End" }
            .Concat(scans.Select(s => s.scan.PadRight(30) + s.start.ToString("yyyy/MM/dd HH:mm:ss") + "  " + s.start.AddSeconds(30).ToString("yyyy/MM/dd HH:mm:ss")));
        var file = Path.Combine(dir, name);
        File.WriteAllLines(file, lines);
        return file;
    }

    static void WriteEx3(string dir, string name, double[] x, double[] y)
    {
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
            var args = new object[] { qcFiles[i], i, null, 0 };
            typeof(Form).GetMethod("ReadQCFile", Private).Invoke(f, args);
            ((string[])Field(f, "QCFileName"))[i] = (string)args[2];
            ((int[])Field(f, "QCRepetition"))[i] = (int)args[3];
            ((string[])Field(f, "QCFilePath"))[i] = qcFiles[i].Substring(0, qcFiles[i].Length - ((string)args[2]).Length);
            total += (int)args[3];
        }
        typeof(Form).GetField("NumQcFiles", Private).SetValue(f, qcFiles.Length);
        typeof(Form).GetField("NumData", Private).SetValue(f, total);
        return f;
    }

    static void Create(Form f, string output)
    {
        f.TbSaveFileName.Text = output;
        f.ButCreateFile.Enabled = true;
        f.ButCreateFile.PerformClick();
    }

    [Fact]
    public void TwoScansMakeOneCsvTable()
    {
        var dir = NewFolder();
        var t0 = new DateTime(2026, 3, 15, 10, 0, 0);
        WriteEx3(dir, "s001.ex3", new[] { 8970.5, 8971.0 }, new[] { 0.25, 0.5 });
        WriteEx3(dir, "s002.ex3", new[] { 8970.5, 8971.0 }, new[] { 0.75, 1.5 });
        var f = Select(WriteQc(dir, "a.qc", ("s001.qd", t0), ("s002.qd", t0.AddSeconds(90))));
        var output = Path.Combine(dir, "out.csv");
        Create(f, output);
        Assert.Equal(new[] { "E [eV]/Mt/Time [min],0,1.5,", "8970.5,0.25,0.75,", "8971,0.5,1.5," }, File.ReadAllLines(output));
        Assert.Contains("1.5 min " + Path.Combine(dir, "s002.ex3") + " : Succeed", f.TbFileCreateLog.Text);
        f.Close();
    }
}

Imports MultiFileConverter

''' <summary>
''' Tests for the file converter, which reads PF files of angle, dwell and count columns and writes
''' energy against Mt as ex3 or mt files. Convert builds a fresh form for each call, so options from
''' an earlier call do not carry over. Files written earlier do remain, and they trigger the skip
''' rule unless overwrite is ticked. Each test checks the written values against BraggEnergy and the
''' count ratio.
''' </summary>
Public Class MFConvTests
    Private Const D As Double = 3.13551
    ' angle_calc, angle_obs, dwell, I0, It
    Private Shared ReadOnly Rows As Double(,) = {{12.01, 12.0, 1, 100000, 36788}, {12.11, 12.1, 1, 100000, 40000}, {12.21, 12.2, 1, 90000, 45000}}

    ' The form as the program shows it, with the files a dialog would have picked (flag 0 for .qd).
    Private Shared Function Convert(files As String(), Optional setUp As Action(Of MFConv) = Nothing) As MFConv
        Dim f As New MFConv()
        ' PerformClick raises Click only on a button that can be selected, which needs the form
        ' shown and the button enabled.
        f.Show()
        PickFiles(f, files)
        If setUp IsNot Nothing Then setUp(f)
        f.ButFileConvert.Enabled = True
        f.ButFileConvert.PerformClick()
        Return f
    End Function


    <Fact>
    Public Sub ConvertsPfFileToEx3()
        Dim dir = NewFolder()
        Dim f = Convert({WritePf(Path.Combine(dir, "s1.qd"), D, Rows)})
        Dim out = Path.Combine(dir, "s1.ex3")
        Assert.Equal(out, f.TbSaveFileNames.Text.Trim())
        Dim lines = IO.File.ReadAllLines(out)
        ' The header value is twice the 3.13551 passed as D.
        Assert.Contains("*EX_2D=6.271020", lines)
        Assert.Contains("*EX_MEASURE=Transmission", lines)
        Dim t = Ex3Rows(out)
        Assert.Equal(3, t.Length)
        For i = 0 To 2
            ' By default energy uses 12398.52 and the observed angle column, and Mt is −ln(It/I0),
            ' so row 0 gives −ln 0.36788 ≈ 1.0.
            Assert.Equal(BraggEnergy(12398.52, D, Rows(i, 1)), t(i)(0), 6)
            Assert.Equal(-Math.Log(Rows(i, 4) / Rows(i, 3)), t(i)(1), 6)
        Next
        f.Close()
    End Sub

    <Fact>
    Public Sub ConversionOptionsChangeEnergyAndMt()
        Dim dir = NewFolder()
        Dim file = WritePf(Path.Combine(dir, "s1.qd"), D, Rows)
        Convert({file}, Sub(f)
                            f.RButFluo.Checked = True
                            f.CBEtoAConstant.SelectedIndex = 1
                        End Sub)
        Dim t = Ex3Rows(Path.Combine(dir, "s1.ex3"))
        ' Fluorescence makes Mt the plain ratio, 40000/100000 = 0.4 for row 1, and index 1
        ' switches the constant to 12398.1.
        Assert.Equal(BraggEnergy(12398.1, D, Rows(1, 1)), t(1)(0), 6)
        Assert.Equal(Rows(1, 4) / Rows(1, 3), t(1)(1), 6)
        Convert({file}, Sub(f)
                            f.RButAngleCalc.Checked = True
                            ' s1.ex3 exists from the call above, so overwrite is needed; this new
                            ' form is back at 12398.52 and transmission, with only the angle
                            ' column changed.
                            f.CBoverwrite.Checked = True
                        End Sub)
        t = Ex3Rows(Path.Combine(dir, "s1.ex3"))
        Assert.Equal(BraggEnergy(12398.52, D, Rows(1, 0)), t(1)(0), 6)
        Assert.Equal(-Math.Log(Rows(1, 4) / Rows(1, 3)), t(1)(1), 6)
    End Sub

    <Fact>
    Public Sub OutputNamesFormatsAndSaveRules()
        ' The dot in the folder name checks that the extension is taken from the file name: run5
        ' becomes run5.ex3, and s2.dat keeps its extension as s2_dat.ex3.
        Dim dir = Path.Combine(NewFolder(), "run.1")
        Dim other = NewFolder()
        Directory.CreateDirectory(dir)
        Dim files = {WritePf(Path.Combine(dir, "s1.qd"), D, Rows), WritePf(Path.Combine(dir, "s2.dat"), D, Rows), WritePf(Path.Combine(dir, "run5"), D, Rows)}
        Dim log = Convert(files).TbSaveFileNames.Text
        Assert.Equal({"s1.ex3", "s2_dat.ex3", "run5.ex3"}.Select(Function(n) Path.Combine(dir, n)), log.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries))
        Assert.Equal("Same file name exists, Skipped", Convert({files(0)}).TbSaveFileNames.Text.Trim())
        Convert(files, Sub(f)
                           f.RButSelectMtFile.Checked = True
                           f.CBSaveSameFolder.Checked = False
                           SetField(f, "SaveFilePath", other)
                       End Sub)
        For Each n In {"s1.mt", "s2_dat.mt", "run5.mt"}
            Dim lines = IO.File.ReadAllLines(Path.Combine(other, n))
            ' Mt files carry no header, only the three data rows.
            Assert.Equal(3, lines.Length)
            Assert.Equal(-Math.Log(Rows(0, 4) / Rows(0, 3)), Numbers(lines(0))(1), 6)
        Next
        ' Unchecked with no folder browsed, the files go to the folder the box shows.
        Dim shown = NewFolder()
        Convert({files(0)}, Sub(f)
                                SetField(f, "Cur_Path_Param", shown)
                                f.CBSaveSameFolder.Checked = False
                            End Sub)
        Assert.True(IO.File.Exists(Path.Combine(shown, "s1.ex3")))
        ' A file with no "Offset" line, a target that can't be written, and a run with no file.
        Dim noTable = Path.Combine(dir, "s3.qd")
        ' Six lines keep only the header, so this file has no table; the run logs the read error
        ' and still goes on to the next file.
        IO.File.WriteAllLines(noTable, IO.File.ReadAllLines(files(0)).Take(6))
        Directory.CreateDirectory(Path.Combine(dir, "s4.ex3"))
        Dim f2 = Convert({noTable, WritePf(Path.Combine(dir, "s4.qd"), D, Rows)})
        Assert.Equal({"File Convert Error(Can not Read File)", "Can Not Save a File"}, f2.TbSaveFileNames.Text.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries))
        Assert.True(Convert({}).ButSelectFiles.Enabled)
    End Sub

    <Fact>
    Public Sub FullTableOf8912Rows()
        Dim dir = NewFolder()
        Dim full = New Double(8911, 4) {}
        For i = 0 To 8911
            full(i, 0) = 20 - 0.001 * i : full(i, 1) = full(i, 0) : full(i, 2) = 1 : full(i, 3) = 100000 : full(i, 4) = 50000
        Next
        Dim f = Convert({WritePf(Path.Combine(dir, "s1.qd"), D, full)})
        Assert.Equal(Path.Combine(dir, "s1.ex3"), f.TbSaveFileNames.Text.Trim())
        ' All 8912 rows, angles 20 down to 11.089, come through.
        Assert.Equal(8912, Ex3Rows(Path.Combine(dir, "s1.ex3")).Length)
    End Sub
End Class

Imports MultiDataSmoothing

Public Class MDSmoothTests
    ''' <summary>
    ''' The d value written into the PF Mono line.
    ''' </summary>
    Private Const D As Double = 3.13551
    ' Twelve points, 7000 to 7110 eV, with a saw-tooth Mt: 1.0, 1.1, 1.2, 1.0, ...
    Private Shared ReadOnly Mt As Double() = Enumerable.Range(0, 12).Select(Function(i) 1 + 0.1 * (i Mod 3)).ToArray()

    ''' <summary>
    ''' An ex3 file gets a header and [EX_BEGIN]; without them the rows alone make an .mt file,
    ''' which Ex3Rows reads whole because IndexOf gives -1 and the skip becomes 0.
    ''' </summary>
    Private Shared Function WriteSpectrum(file As String, Optional ex3 As Boolean = True) As String
        Dim rows = Enumerable.Range(0, 12).Select(Function(i) (7000 + 10 * i).ToString("0.00000000").PadRight(16) & Mt(i).ToString("0.00000000"))
        IO.File.WriteAllLines(file, If(ex3, {"[EX_DATA]", "*EX_ATOM=Cu", "", "[EX_BEGIN]"}.Concat(rows).Concat({"", "[EX_END]"}), rows))
        Return file
    End Function

    ' One block (start, end, method: 0 average, 1 Savitzky-Golay, 2 none) as typed in the form.
    Private Structure Block
        Dim Start, Finish As String
        Dim Method As Integer
    End Structure

    Private Shared Function B(start As String, finish As String, method As Integer) As Block
        Return New Block With {.Start = start, .Finish = finish, .Method = method}
    End Function

    ' The main form with the formats its start dialog sets, the files Select Files would pick and
    ' the blocks typed in (points 2, one repetition each), then Start Smoothing.
    Private Shared Function Smooth(input As Integer, output As Integer, files As String(), blocks As Block(), Optional setUp As Action(Of MDSmooth) = Nothing) As MDSmooth
        ' These format flags are shared, so they must be set before the form is built, and they
        ' stay set for later tests: input 0 is PF .qd, 1 is ex3 and 2 is mt; output 0 is .qd, 1 is
        ' .ex3 and 2 is .mt, as the cases below show.
        Flg_FileFormat = input
        Flg_SaveFileFormat = output
        Dim f As New MDSmooth()
        f.TbIdentifier.Text = "s"
        ' Index n - 1 chooses n blocks.
        f.CBSmoothBlock.SelectedIndex = blocks.Length - 1
        For n = 1 To blocks.Length
            CType(GetField(f, "_TBSmoothSt" & n), TextBox).Text = blocks(n - 1).Start
            CType(GetField(f, "_TBSmoothEd" & n), TextBox).Text = blocks(n - 1).Finish
            ' Method picks the radio-button prefix by index: 0 is average, 1 is Savitzky-Golay, 2
            ' is none.
            CType(GetField(f, {"_RButAverage", "_RButSG", "_RButNoSmooth"}(blocks(n - 1).Method) & n), RadioButton).Checked = True
            CType(GetField(f, "_CBSmoothPoints" & n), ComboBox).SelectedIndex = 0
            CType(GetField(f, "_CBSmoothstep" & n), ComboBox).SelectedIndex = 0
        Next
        PickFiles(f, files)
        If setUp IsNot Nothing Then setUp(f)
        ' The click handler is called directly, with the form as sender.
        CallPrivate(f, "ButDataSmoothing_Click", f, EventArgs.Empty)
        Return f
    End Function


    ' Five-point moving average and five-point quadratic Savitzky-Golay, ends left as they are.
    Private Shared Function Average(a As Double(), i As Integer) As Double
        ' This reads i-2 to i+2, so on twelve points it is only valid for i from 2 to 9; for
        ' example, i = 3 gives (1.1 + 1.2 + 1.0 + 1.1 + 1.2) / 5 = 1.12.
        Return (a(i - 2) + a(i - 1) + a(i) + a(i + 1) + a(i + 2)) / 5
    End Function

    Private Shared Function SavitzkyGolay(a As Double(), i As Integer) As Double
        ' The weights sum to 35, so a flat Mt stays unchanged.
        Return (-3 * a(i - 2) + 12 * a(i - 1) + 17 * a(i) + 12 * a(i + 1) - 3 * a(i + 2)) / 35
    End Function

    <Fact>
    Public Sub AverageSmoothsEx3()
        Dim dir = NewFolder()
        ' 7000 to 7200 covers all twelve energies, from 7000 to 7110.
        Dim f = Smooth(1, 1, {WriteSpectrum(Path.Combine(dir, "s1.ex3"))}, {B("7000", "7200", 0)})
        Dim out = Path.Combine(dir, "s1_s.ex3")
        Assert.Equal(out, f.TbSaveFileNames.Text.Trim())
        Dim t = Ex3Rows(out)
        Assert.Equal(12, t.Length)
        For i = 0 To 11
            Assert.Equal(7000 + 10 * i, t(i)(0))
            Assert.Equal(If(i < 2 OrElse i > 9, Mt(i), Average(Mt, i)), t(i)(1), 6)
        Next
    End Sub

    <Fact>
    Public Sub TwoBlocksAreSplicedAtTheirBorder()
        Dim dir = NewFolder()
        ' Block 1 averages points 2 to 4, and block 2 takes the shared point 7050 (i = 5) and
        ' smooths up to 7080; 7090 is its end and stays raw; every expected window is read from
        ' the unsmoothed Mt.
        Smooth(1, 2, {WriteSpectrum(Path.Combine(dir, "s1.ex3"))}, {B("7000", "7050", 0), B("7050", "7090", 1)})
        Dim t = Ex3Rows(Path.Combine(dir, "s1_s.mt"))
        For i = 0 To 11
            Dim expected = If(i < 2, Mt(i), If(i < 5, Average(Mt, i), If(i < 9, SavitzkyGolay(Mt, i), Mt(i))))
            Assert.Equal(expected, t(i)(1), 6)
        Next
    End Sub

    <Fact>
    Public Sub EachInputOutputPairIsSaved()
        Dim dir = NewFolder()
        ' These shared settings are read when the PF file is loaded and persist after this test.
        EAfactor = 12398.52
        Flg_Angle = 0
        Flg_DetectionMode = 1
        Dim table = New Double(11, 4) {}
        For i = 0 To 11
            ' Angles fall by 0.02 per row, I0 is 100000 and It is 10000·Mt, so in fluorescence
            ' mode Mt comes out as 0.1·Mt.
            table(i, 0) = 12.41 - 0.02 * i : table(i, 1) = 12.4 - 0.02 * i : table(i, 2) = 1 : table(i, 3) = 100000 : table(i, 4) = 10000 * Mt(i)
        Next
        Dim qd = WritePf(Path.Combine(dir, "p1.qd"), D, table, "Fluorescence")
        ' Each tuple holds the input format, output format, input file and expected output name.
        Dim cases = {Tuple.Create(1, 2, WriteSpectrum(Path.Combine(dir, "s1.ex3")), "s1_s.mt"),
                     Tuple.Create(2, 2, WriteSpectrum(Path.Combine(dir, "s2.mt"), False), "s2_s.mt"),
                     Tuple.Create(0, 0, qd, "p1_s.qd"), Tuple.Create(0, 1, qd, "p1_s.ex3"), Tuple.Create(0, 2, qd, "p1_s.mt")}
        For Each c In cases
            Dim f = Smooth(c.Item1, c.Item2, {c.Item3}, {B("0", "20000", 0)})
            Dim out = Path.Combine(dir, c.Item4)
            Assert.Equal(out, f.TbSaveFileNames.Text.Trim())
            If c.Item2 = 0 Then
                ' The PF table keeps the angles and I0, and It is rebuilt from the smoothed Mt.
                Dim data = IO.File.ReadAllLines(out).SkipWhile(Function(l) Not l.Contains("Offset")).Skip(1).Where(Function(l) l.Trim().Length > 1).Select(Function(l) Numbers(l)).ToArray()
                ' Row 3 keeps its observed angle, 12.4 - 0.06 = 12.34.
                Assert.Equal(12.34, data(3)(1), 5)
                ' It is rebuilt as 10000 × 1.12 = 11200.
                Assert.Equal(10000 * Average(Mt, 3), data(3)(4), 3)
            Else
                Dim t = Ex3Rows(out)
                ' PF input gives 0.1 × 1.12 = 0.112; ex3 and mt inputs give 1.12.
                Assert.Equal(If(c.Item1 = 0, 0.1, 1) * Average(Mt, 3), t(3)(1), 6)
            End If
        Next
    End Sub

    <Fact>
    Public Sub SaveRulesAndRangeCheck()
        Dim dir = NewFolder()
        Dim other = NewFolder()
        Dim file = WriteSpectrum(Path.Combine(dir, "s1.ex3"))
        ' 8000 to 8100 lies wholly above the data's 7000 to 7110.
        Assert.Equal("Out of Range, Check the Smoothing Energy Area", Smooth(1, 1, {file}, {B("8000", "8100", 0)}).TbSaveFileNames.Text.Trim())
        Smooth(1, 1, {file}, {B("7000", "7200", 0)})
        ' Repeating the run with overwrite off finds s1_s.ex3 already there.
        Assert.Equal("Same file name exists, Skipped", Smooth(1, 1, {file}, {B("7000", "7200", 0)}).TbSaveFileNames.Text.Trim())
        Smooth(1, 2, {file}, {B("7000", "7200", 0)}, Sub(m)
                                                           SetField(m, "Flg_SaveFolder", 1)
                                                           SetField(m, "SaveFilePath", other)
                                                       End Sub)
        Assert.Equal(Average(Mt, 3), Ex3Rows(Path.Combine(other, "s1_s.mt"))(3)(1), 6)
        ' Unchecked with no folder browsed, the files go to the folder the box shows.
        Dim shown = NewFolder()
        Smooth(1, 1, {file}, {B("7000", "7200", 0)}, Sub(m)
                                                         SetField(m, "Cur_Path_Param", shown)
                                                         ' Checking and then unchecking changes the box
                                                         ' twice, both after Cur_Path_Param is set; the
                                                         ' output then lands in shown.
                                                         m.CBSaveSameFolder.Checked = True
                                                         m.CBSaveSameFolder.Checked = False
                                                     End Sub)
        Assert.True(IO.File.Exists(Path.Combine(shown, "s1_s.ex3")))
        ' A target that can't be written, and a run with no file, end with the controls back on.
        Directory.CreateDirectory(Path.Combine(dir, "s2_s.ex3"))
        Dim blocked = Smooth(1, 1, {WriteSpectrum(Path.Combine(dir, "s2.ex3"))}, {B("7000", "7200", 0)})
        Assert.Equal("Can Not Save a File", blocked.TbSaveFileNames.Text.Trim())
        Assert.True(blocked.ButSelectFiles.Enabled)
        Assert.True(Smooth(1, 1, {}, {B("7000", "7200", 0)}).ButSelectFiles.Enabled)
    End Sub
End Class

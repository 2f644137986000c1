Imports MultiEnergyInterpolation

''' <summary>
''' Tests for the interpolation program, which resamples measured spectra onto an energy grid held
''' in the shared IntEnergy array and IntDataPoints count. Each test sets the shared flags and a
''' grid, built by a reader, by the block dialog or directly with SetGrid. It then drives the main
''' form through Interpolate and checks the file written beside the input or in a chosen folder.
''' Shared state outlives a test, so each test sets the flags and grid it relies on first. Output
''' names add the "intp" identifier to the input name, so s1.ex3 becomes s1_intp.ex3.
''' </summary>
Public Class MulEIntpTests
    Private Const D As Double = 3.13551

    ' Ten points, 7000 to 7090 eV, on the line Mt = 0.001 E - 6.
    Private Shared Function WriteSpectrum(file As String, Optional ex3 As Boolean = True) As String
        ' Each row pads the energy to 16 characters before Mt, both with eight decimals, so the
        ' first row is 7000.00000000 with 1.00000000 and the last is 7090 with 1.09.
        Dim rows = Enumerable.Range(0, 10).Select(Function(i) (7000 + 10 * i).ToString("0.00000000").PadRight(16) & (0.001 * (7000 + 10 * i) - 6).ToString("0.00000000"))
        IO.File.WriteAllLines(file, If(ex3, {"[EX_DATA]", "*EX_ATOM=Cu", "", "[EX_BEGIN]"}.Concat(rows).Concat({"", "[EX_END]"}), rows))
        Return file
    End Function

    ' The grid a Read or Set would leave in IntEnergy.
    Private Shared Sub SetGrid(ParamArray energies As Double())
        ' Clearing first keeps values from an earlier, longer grid from sitting past the new
        ' count; IntEnergy must already be at least as long as the list given.
        Array.Clear(IntEnergy, 0, IntEnergy.Length)
        energies.CopyTo(IntEnergy, 0)
        IntDataPoints = energies.Length
    End Sub

    ' The main form with the formats the start dialog sets and the files Select Files would pick.
    Private Shared Function Interpolate(input As Integer, output As Integer, files As String(), Optional setUp As Action(Of MulEIntp) = Nothing) As MulEIntp
        ' The codes follow the dialog and the output names below: 0 for PF (.qd), 1 for ex3, 2 for
        ' mt.
        Flg_FileFormat = input
        Flg_SaveFileFormat = output
        Dim f As New MulEIntp()
        f.TbIdentifier.Text = "intp"
        PickFiles(f, files)
        ' A successful grid read leaves this flag at 0, as GridIsReadFromEachFileType checks, so
        ' zero stands for a grid already in place.
        SetField(f, "Flg_IntFileRead", 0)
        ' setUp runs after the files are picked and before the click, so it can replace save
        ' fields the form has just set.
        If setUp IsNot Nothing Then setUp(f)
        CallPrivate(f, "ButInterpolation_Click", f, EventArgs.Empty)
        Return f
    End Function


    <Fact>
    Public Sub FormatDialogStoresTheChoices()
        Dim dlg As New MEIntSelectF()
        dlg.Show()
        dlg.RButSelectPFInputFormat.Checked = True
        dlg.RButSelectRexOutputFormat.Checked = True
        dlg.RButFluo.Checked = True
        dlg.RButAngleCalc.Checked = True
        dlg.CBEtoAConstant.SelectedIndex = 1
        dlg.CBAbsAtom.Text = "Cu"
        dlg.ButSet.PerformClick()
        ' PF input is 0, the Rex button gives output 1, and the fluorescence and calculated-angle
        ' buttons each set their flag to 1; index 1 of the constant list is 12398.1.
        Assert.Equal({0, 1, 1, 1}, {Flg_FileFormat, Flg_SaveFileFormat, Flg_DetectionMode, Flg_Angle})
        Assert.Equal(12398.1, EAfactor)
        Assert.Equal("Cu", AbsAtom)
        ' Mt input allows only Mt output.
        dlg = New MEIntSelectF()
        dlg.Show()
        dlg.RButSelectMtInputFormat.Checked = True
        dlg.ButSet.PerformClick()
        Assert.Equal({2, 2}, {Flg_FileFormat, Flg_SaveFileFormat})
    End Sub

    <Fact>
    Public Sub GridIsReadFromEachFileType()
        Dim dir = NewFolder()
        Dim f As New MulEIntp()
        IO.File.WriteAllText(Path.Combine(dir, "g.intp"), "3 points" & vbCrLf & "[EX_BEGIN]" & vbCrLf & "7005.0000000" & vbCrLf & "7015.0000000" & vbCrLf & "7025.0000000" & vbCrLf & "[EX_END]")
        For Each grid In {Tuple.Create("g.intp", "ReadEnergyIntFile", 3), Tuple.Create("g.ex3", "ReadEnergyIntFile", 10), Tuple.Create("g.mt", "ReadEnergyIntMtFile", 10)}
            If grid.Item1 <> "g.intp" Then WriteSpectrum(Path.Combine(dir, grid.Item1), grid.Item1 = "g.ex3")
            ' Setting the flag to 1 before every read makes the check for 0 prove that this read
            ' reset it, not an earlier one.
            SetField(f, "Flg_IntFileRead", 1)
            CallPrivate(f, grid.Item2, Path.Combine(dir, grid.Item1))
            Assert.Equal(0, GetField(f, "Flg_IntFileRead"))
            Assert.Equal(grid.Item3, IntDataPoints)
            Assert.Equal({7000.0, 7010.0}.Select(Function(e) If(grid.Item3 = 3, e + 5, e)), IntEnergy.Take(2))
        Next
    End Sub

    <Fact>
    Public Sub GridIsMadeByHandInBlocks()
        Dim dlg As New SetIntEnergy()
        dlg.Show()
        ' Index 1 gives two blocks: 10 to 12 by 0.5 (five points) and 12 to 13 by 0.25 (four
        ' more), the shared 12 counted once, nine in all.
        dlg.CbNumberofBlocks.SelectedIndex = 1
        dlg.TbSetEnergy1.Text = "10"
        dlg.TbSetEnergy2.Text = "12"
        dlg.TbSetEnergy3.Text = "13"
        dlg.TbSetEnergyStep1.Text = "0.5"
        dlg.TbSetEnergyStep2.Text = "0.25"
        dlg.ButCheckIntE.PerformClick()
        Assert.True(dlg.IntEnergyFileSaveToolStripBut.Enabled)
        dlg.ButSetIntE.PerformClick()
        Assert.Equal(9, IntDataPoints)
        Assert.Equal({10, 10.5, 11, 11.5, 12, 12.25, 12.5, 12.75, 13}, IntEnergy.Take(9))
    End Sub

    <Fact>
    Public Sub InterpolatesEx3OntoTheGrid()
        Dim dir = NewFolder()
        SetGrid(7005, 7015, 7045, 7065)
        Dim f = Interpolate(1, 1, {WriteSpectrum(Path.Combine(dir, "s1.ex3"))})
        Dim out = Path.Combine(dir, "s1_intp.ex3")
        Assert.Equal(out, f.TbSaveFileNames.Text.Trim())
        Assert.Contains("*EX_ATOM=Cu", IO.File.ReadAllLines(out))
        Dim t = Ex3Rows(out)
        Assert.Equal(4, t.Length)
        For Each r In t
            ' The data lie on a straight line, so each interpolated value must lie on it too: 7045
            ' gives 1.045.
            Assert.Equal(0.001 * r(0) - 6, r(1), 6)
        Next
        Assert.Equal(7065, t(3)(0))
    End Sub

    ' PF rows, angle_calc, angle_obs, dwell, I0, It: energy rises as the angle falls.
    Private Shared ReadOnly PfRows As Double(,) = {{12.31, 12.3, 1, 100000, 36788}, {12.21, 12.2, 1, 100000, 40000}, {12.11, 12.1, 2, 180000, 90000}, {12.01, 12.0, 1, 90000, 50000}}

    <Fact>
    Public Sub EachInputOutputPairIsSaved()
        Dim dir = NewFolder()
        EAfactor = 12398.52
        Flg_Angle = 0
        Flg_DetectionMode = 0
        Dim qd = WritePf(Path.Combine(dir, "p1.qd"), D, PfRows)
        Dim cases = {Tuple.Create(1, 2, WriteSpectrum(Path.Combine(dir, "s1.ex3")), "s1_intp.mt"),
                     Tuple.Create(2, 2, WriteSpectrum(Path.Combine(dir, "s2.mt"), False), "s2_intp.mt"),
                     Tuple.Create(0, 0, qd, "p1_intp.qd"), Tuple.Create(0, 1, qd, "p1_intp.ex3"), Tuple.Create(0, 2, qd, "p1_intp.mt")}
        For Each c In cases
            ' For PF input the grid is two energies from angles 12.25 and 12.15, inside the
            ' measured 12.3 to 12.0; other inputs use 7005 and 7045, inside 7000 to 7090.
            If c.Item1 = 0 Then SetGrid(BraggEnergy(EAfactor, D, 12.25), BraggEnergy(EAfactor, D, 12.15)) Else SetGrid(7005, 7045)
            Dim f = Interpolate(c.Item1, c.Item2, {c.Item3})
            Dim out = Path.Combine(dir, c.Item4)
            Assert.Equal(out, f.TbSaveFileNames.Text.Trim())
            If c.Item2 = 0 Then
                Dim lines = IO.File.ReadAllLines(out)
                ' PF output keeps the PF layout, and its third-from-last line holds the
                ' higher-energy grid point written back as the angle 12.15.
                Assert.StartsWith("  9809", lines(0))
                Assert.Contains("Transmission( 2)", lines(5))
                Assert.Equal(12.15, Numbers(lines(lines.Length - 3))(0), 4)
            ElseIf c.Item1 <> 0 Then
                ' From ex3 or mt input the first row is 7005 with 0.001 × 7005 − 6 = 1.005.
                Assert.Equal({7005, 1.005}, Ex3Rows(out)(0))
            End If
        Next
    End Sub

    <Fact>
    Public Sub PfMtFollowsTheDetectionMode()
        Dim dir = NewFolder()
        Dim qd = WritePf(Path.Combine(dir, "p1.qd"), D, PfRows)
        EAfactor = 12398.52
        Flg_Angle = 1
        For Each mode In {0, 1}
            Flg_DetectionMode = mode
            SetGrid(Math.Round(BraggEnergy(EAfactor, D, 12.21), 8), Math.Round(BraggEnergy(EAfactor, D, 12.11), 8))
            ' The second pass writes p1_intp.mt again, so the overwrite box, found by name, must
            ' be ticked or the run is skipped.
            Interpolate(0, 2, {qd}, Sub(f) CType(f.Controls.Find("CBoverwrite", True)(0), CheckBox).Checked = True)
            Dim t = Ex3Rows(Path.Combine(dir, "p1_intp.mt"))
            Assert.Equal(IntEnergy(0), t(0)(0), 6)
            ' With Flg_Angle 1 the grid sits on the calculated angles of rows 1 and 2, so row 1
            ' gives It/I0 = 0.4: −ln 0.4 ≈ 0.916 for transmission (mode 0), 0.4 for fluorescence;
            ' row 2 gives 90000/180000 = 0.5 despite its dwell of 2.
            Assert.Equal(If(mode = 0, -Math.Log(0.4), 0.4), t(0)(1), 6)
            Assert.Equal(If(mode = 0, -Math.Log(0.5), 0.5), t(1)(1), 6)
        Next
    End Sub

    <Fact>
    Public Sub SaveRulesAndRangeCheck()
        Dim dir = NewFolder()
        Dim other = NewFolder()
        Dim file = WriteSpectrum(Path.Combine(dir, "s1.ex3"))
        SetGrid(8000, 8100)
        ' Both grid points lie above the 7090 top of the data, so the log shows the range message.
        Assert.Equal("Out of Range, Check the Interpolation Energy", Interpolate(1, 1, {file}).TbSaveFileNames.Text.Trim())
        SetGrid(7005, 7045)
        Interpolate(1, 1, {file})
        ' The run before wrote s1_intp.ex3, so this one, without overwrite, is skipped.
        Assert.Equal("Same file name exists, Skipped", Interpolate(1, 1, {file}).TbSaveFileNames.Text.Trim())
        Dim f = Interpolate(1, 1, {file}, Sub(m)
                                               SetField(m, "Flg_SaveFolder", 1)
                                               SetField(m, "SaveFilePath", other)
                                           End Sub)
        Assert.Equal(2, Ex3Rows(Path.Combine(other, "s1_intp.ex3")).Length)
        ' Another folder with none picked, a target that can't be written, and a run with no file.
        Assert.Equal("Can Not Save a File", Interpolate(1, 1, {file}, Sub(m) SetField(m, "Flg_SaveFolder", 1)).TbSaveFileNames.Text.Trim())
        Directory.CreateDirectory(Path.Combine(dir, "s2_intp.ex3"))
        Dim blocked = Interpolate(1, 1, {WriteSpectrum(Path.Combine(dir, "s2.ex3"))})
        Assert.Equal("Can Not Save a File", blocked.TbSaveFileNames.Text.Trim())
        ' After a failed save, and after a run with no files, Select Files is enabled again.
        Assert.True(blocked.ButSelectFiles.Enabled)
        Assert.True(Interpolate(1, 1, {}).ButSelectFiles.Enabled)
    End Sub
End Class

Imports WindowsApplication1

''' <summary>
''' Tests for the main viewer form, which reads PF or ex3 spectra into private Energy and Mt arrays
''' and smooths them or interpolates them onto the grid in PublicVariable. Open calls the chosen
''' reader and requires a clean read. It then sets the read and format flags before plotting. Tests
''' drive the form's controls and read the private arrays back. Several checks use arrays fetched
''' before a control changed, so they rely on the form rewriting those same arrays.
''' </summary>
Public Class QConMainTests
    Private Const D As Double = 3.13551

    ' angle_calc, angle_obs, dwell, I0, It: energy rises as the angle falls.
    Private Shared Function PfRows() As Double(,)
        Dim rows = New Double(11, 4) {}
        For i = 0 To 11
            ' Angles fall by 0.02 from 12.40, I0 rises by 1000 from 100000 and It cycles 30000,
            ' 30500, 31000; dwell is 2 throughout.
            rows(i, 0) = 12.41 - 0.02 * i : rows(i, 1) = 12.4 - 0.02 * i : rows(i, 2) = 2 : rows(i, 3) = 100000 + 1000 * i : rows(i, 4) = 30000 + 500 * (i Mod 3)
        Next
        Return rows
    End Function

    Private Shared Function Arr(f As QConMain, name As String) As Double()
        Return CType(GetField(f, name), Double())
    End Function

    ' The form as the program shows it, with the file that File > Open would pick read by the
    ' reader Open chooses for it.
    Private Shared Function Open(file As String, reader As String, format As Integer) As QConMain
        Dim f As New QConMain()
        f.Show()
        PublicVariable.ReadFileName = file
        CallPrivate(f, reader, file)
        Assert.Equal(0, GetField(f, "Flg_FileRead"))
        SetField(f, "Flg_Read", 0)
        SetField(f, "Flg_FileFormat", format)
        CallPrivate(f, "PlotReadData")
        ' These boxes are enabled directly so the tests can tick them.
        f.CBDataSmoothing.Enabled = True
        f.CBInterpolation.Enabled = True
        Return f
    End Function

    <Fact>
    Public Sub PfFileFollowsTheConversionOptions()
        Dim rows = PfRows()
        Dim f = Open(WritePf(Path.Combine(NewFolder(), "p1.qd"), D, rows), "ReadRawData", 0)
        Assert.True(f.RButTrans.Checked)
        Dim energy = Arr(f, "Energy"), mt = Arr(f, "Mt")
        For i = 0 To 11
            Assert.Equal(BraggEnergy(12398.52, D, rows(i, 1)), energy(i), 6)
            ' Mt is −ln(It/I0) to five places, e.g. row 0 −ln 0.3 ≈ 1.204.
            Assert.Equal(-Math.Log(rows(i, 4) / rows(i, 3)), mt(i), 5)
        Next
        f.CBEtoAConstant.SelectedIndex = 1
        ' energy was fetched before the change, so this passes only if the form recalculates into
        ' that same array; row 3 now uses 12398.1.
        Assert.Equal(BraggEnergy(12398.1, D, rows(3, 1)), energy(3), 6)
        f.RButAngleCalc.Checked = True
        ' The angle switch keeps the 12398.1 set above and moves to the calculated column.
        Assert.Equal(BraggEnergy(12398.1, D, rows(3, 0)), energy(3), 6)
        f.Close()
    End Sub

    <Fact>
    Public Sub FluorescenceFileKeepsItsModeThroughSmoothing()
        Dim rows = PfRows()
        Dim f = Open(WritePf(Path.Combine(NewFolder(), "p1.qd"), D, rows, "Fluorescence"), "ReadRawData", 0)
        Assert.True(f.RButFluo.Checked)
        ' Row 4 has It = 30500 and I0 = 104000, so the plain ratio is about 0.2933.
        Assert.Equal(rows(4, 4) / rows(4, 3), Arr(f, "Mt")(4), 5)
        f.CBDataSmoothing.Checked = True
        f.TBSmoothSt1.Text = "0"
        ' The range covers every energy, and with no smoothing the smoothed It equals the raw
        ' counts, not divided by the dwell of 2.
        f.TBSmoothEd1.Text = "20000"
        f.RButNoSmooth1.Checked = True
        f.ButSmoothing.PerformClick()
        Dim itSmooth = Arr(f, "It_Smooth")
        For i = 0 To 11
            Assert.Equal(rows(i, 4), itSmooth(i), 2)
        Next
        Assert.Contains("Smoothing method1  : Do not Smooth", CStr(GetField(f, "SmoothFileText")))
        f.Close()
    End Sub

    ' Twenty points, 7000 to 7190 eV, on the parabola Mt = 1 + 1e-4 (E - 7000)^2.
    Private Shared Function WriteParabola(file As String) As String
        ' Mt runs from 1.0 at 7000 to 1 + 1e-4 × 190² = 4.61 at 7190.
        IO.File.WriteAllLines(file, {"[EX_DATA]", "[EX_BEGIN]"}.Concat(Enumerable.Range(0, 20).Select(Function(i) (7000 + 10 * i).ToString("0.00000000").PadRight(16) & (1 + 0.0001 * (10 * i) ^ 2).ToString("0.00000000"))).Concat({"", "[EX_END]"}))
        Return file
    End Function

    <Fact>
    Public Sub AverageSmoothingOfEx3()
        Dim f = Open(WriteParabola(Path.Combine(NewFolder(), "s1.ex3")), "ReadEx3Data", 1)
        f.CBDataSmoothing.Checked = True
        f.TBSmoothSt1.Text = "7000"
        f.TBSmoothEd1.Text = "7200"
        f.RButAverage1.Checked = True
        ' Index 0 averages five points, as the check at point 10 shows; point 1 lacks two
        ' neighbours below it and stays unchanged.
        f.CBSmoothPoints1.SelectedIndex = 0
        f.CBSmoothstep1.SelectedIndex = 0
        f.ButSmoothing.PerformClick()
        Dim mt = Arr(f, "Mt"), smooth = Arr(f, "Mt_Smooth")
        Assert.Equal(mt(1), smooth(1))
        ' Points 8 to 12 hold 1.64, 1.81, 2.00, 2.21 and 2.44, so point 10 becomes 2.02.
        Assert.Equal((mt(8) + mt(9) + mt(10) + mt(11) + mt(12)) / 5, smooth(10), 9)
        f.Close()
    End Sub

    <Fact>
    Public Sub GridFromEachFileTypeAndInterpolation()
        Dim dir = NewFolder()
        Dim f = Open(WriteParabola(Path.Combine(dir, "s1.ex3")), "ReadEx3Data", 1)
        IO.File.WriteAllText(Path.Combine(dir, "g.intp"), "3 points" & vbCrLf & "[EX_BEGIN]" & vbCrLf & "7045.0000000" & vbCrLf & "7095.0000000" & vbCrLf & "7123.0000000" & vbCrLf & "[EX_END]")
        IO.File.WriteAllLines(Path.Combine(dir, "g.mt"), {"7045.00000000   1.0", "7095.00000000   1.0", "7123.00000000   1.0"})
        For Each grid In {Tuple.Create("g.intp", "ReadEnergyIntFile"), Tuple.Create("g.mt", "ReadEnergyIntMtFile"), Tuple.Create("s1.ex3", "ReadEnergyIntFile")}
            SetField(f, "Flg_IntFileRead", 1)
            CallPrivate(f, grid.Item2, Path.Combine(dir, grid.Item1))
            Assert.Equal(0, GetField(f, "Flg_IntFileRead"))
        Next
        ' The last read takes the ex3 spectrum's own 20 energies as the grid.
        Assert.Equal(20, PublicVariable.IntDataPoints)
        CallPrivate(f, "ReadEnergyIntMtFile", Path.Combine(dir, "g.mt"))
        Assert.Equal(3, PublicVariable.IntDataPoints)
        f.CBInterpolation.Checked = True
        f.ButInterpolation.Enabled = True
        f.ButInterpolation.PerformClick()
        Dim intMt = Arr(f, "Int_Mt")
        For i = 0 To 2
            ' A parabola is matched to six places, so inside the data the interpolation follows
            ' the curve, not a straight line between neighbours.
            Assert.Equal(1 + 0.0001 * (PublicVariable.IntEnergy(i) - 7000) ^ 2, intMt(i), 6)
        Next
        ' In the first and the last two intervals a target gets the line through the points around it.
        IO.File.WriteAllLines(Path.Combine(dir, "e.mt"), {"7005.00000000   1.0", "7165.00000000   1.0", "7175.00000000   1.0"})
        CallPrivate(f, "ReadEnergyIntMtFile", Path.Combine(dir, "e.mt"))
        f.ButInterpolation.PerformClick()
        ' 7005 gets the midpoint of 1.00 and 1.01; 7165 gets (3.56 + 3.89)/2 = 3.725 where the
        ' curve has 3.7225; 7175 gets (3.89 + 4.24)/2 = 4.065.
        Assert.Equal({1.005, 3.725, 4.065}, Arr(f, "Int_Mt").Take(3).Select(Function(v) Math.Round(v, 9)))
        f.Close()
    End Sub
End Class

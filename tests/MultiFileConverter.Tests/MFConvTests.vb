Imports MultiFileConverter

Public Class MFConvTests
    Private Const D As Double = 3.13551
    ' angle_calc, angle_obs, dwell, I0, It
    Private Shared ReadOnly Rows As Double(,) = {{12.01, 12.0, 1, 100000, 36788}, {12.11, 12.1, 1, 100000, 40000}, {12.21, 12.2, 1, 90000, 45000}}

    ' The form as the program shows it, with the files a dialog would have picked (flag 0 for .qd).
    Private Shared Function Convert(files As String(), Optional setUp As Action(Of MFConv) = Nothing) As MFConv
        Dim f As New MFConv()
        f.Show()
        Dim names = CType(GetField(f, "ReadFileName"), String())
        Dim kinds = CType(GetField(f, "Flg_qdFile"), Integer())
        For i = 0 To files.Length - 1
            names(i) = files(i)
            kinds(i) = If(files(i).EndsWith(".qd"), 0, 1)
        Next
        SetField(f, "NumFiles", files.Length)
        If setUp IsNot Nothing Then setUp(f)
        f.ButFileConvert.Enabled = True
        f.ButFileConvert.PerformClick()
        Return f
    End Function

    Private Shared Function Table(file As String) As Double()()
        Dim lines = IO.File.ReadAllLines(file)
        Dim start = Array.IndexOf(lines, "[EX_BEGIN]") + 1
        Return lines.Skip(start).TakeWhile(Function(l) l <> "").Select(Function(l) Numbers(l)).ToArray()
    End Function

    <Fact>
    Public Sub ConvertsPfFileToEx3()
        Dim dir = NewFolder()
        Dim f = Convert({WritePf(Path.Combine(dir, "s1.qd"), D, Rows)})
        Dim out = Path.Combine(dir, "s1.ex3")
        Assert.Equal(out, f.TbSaveFileNames.Text.Trim())
        Dim lines = IO.File.ReadAllLines(out)
        Assert.Contains("*EX_2D=6.271020", lines)
        Assert.Contains("*EX_MEASURE=Transmission", lines)
        Dim t = Table(out)
        Assert.Equal(3, t.Length)
        For i = 0 To 2
            Assert.Equal(BraggEnergy(12398.52, D, Rows(i, 1)), t(i)(0), 6)
            Assert.Equal(-Math.Log(Rows(i, 4) / Rows(i, 3)), t(i)(1), 6)
        Next
        f.Close()
    End Sub
End Class

Imports EnergyCalibration

Public Class ECMainTests
    Private Shared Function WriteEx3(dir As String, name As String) As String
        Dim file = Path.Combine(dir, name)
        IO.File.WriteAllText(file, "[EX_DATA]" & vbCrLf & "*EX_ATOM=Cu" & vbCrLf & "[EX_BEGIN]" & vbCrLf &
            "8970.50000000   0.25000000" & vbCrLf & "8971.00000000   0.50000000" & vbCrLf & vbCrLf & "[EX_END]" & vbCrLf)
        Return file
    End Function

    ' The form as the program shows it, with the files a dialog would have picked.
    Private Shared Function Calibrate(files As String(), shift As String, Optional overwrite As Boolean = False, Optional saveFolder As String = Nothing, Optional shownFolder As String = Nothing) As ECMain
        Dim f As New ECMain()
        f.Show()
        Dim names = CType(GetField(f, "ReadFileName"), String())
        ' CopyTo fills the form's own ReadFileName array in place, so that array must already hold
        ' at least as many entries as files; unlike PickFiles, no .qd flags are set here.
        files.CopyTo(names, 0)
        SetField(f, "NumFiles", files.Length)
        f.TbShiftEnergy.Text = shift
        f.CBoverwrite.Checked = overwrite
        If saveFolder IsNot Nothing Then
            f.CBSaveSameFolder.Checked = False
            SetField(f, "SaveFilePath", saveFolder)
        End If
        ' Cur_Path_Param is set before the box is unchecked, so the save folder comes from it
        ' rather than from a browsed SaveFilePath.
        If shownFolder IsNot Nothing Then
            SetField(f, "Cur_Path_Param", shownFolder)
            f.CBSaveSameFolder.Checked = False
        End If
        ' PerformClick raises Click at once, and the tests read the output files as soon as
        ' Calibrate returns.
        f.ButEnergyCalibration.PerformClick()
        Return f
    End Function

    <Fact>
    Public Sub ShiftMovesEveryEnergyAndKeepsMt()
        Dim dir = NewFolder()
        ' A shift of 2.5 moves 8970.5 to 8973.0 and 8971.0 to 8973.5, leaves Mt as it is, and
        ' saves next to the input with _c before the extension.
        Dim f = Calibrate({WriteEx3(dir, "s1.ex3")}, "2.5")
        Dim lines = IO.File.ReadAllLines(Path.Combine(dir, "s1_c.ex3"))
        Assert.Equal({"[EX_DATA]", "*EX_ATOM=Cu", "[EX_BEGIN]"}, lines.Take(3))
        Assert.Equal({8973.0, 0.25}, Numbers(lines(3)))
        Assert.Equal({8973.5, 0.5}, Numbers(lines(4)))
        Assert.Equal({"", "[EX_END]"}, lines.Skip(5))
        Assert.Equal(Path.Combine(dir, "s1_c.ex3"), f.TbSaveFileNames.Text.Trim())
        f.Close()
    End Sub

    <Fact>
    Public Sub SaveRulesAndUnreadableFile()
        Dim dir = NewFolder()
        Dim other = NewFolder()
        Dim s1 = WriteEx3(dir, "s1.ex3")
        Dim bad = Path.Combine(dir, "bad.ex3")
        IO.File.WriteAllText(bad, "[EX_DATA]" & vbCrLf & "8970.5 0.25" & vbCrLf & "8971.0 0.5" & vbCrLf)
        ' This first run writes s1_c.ex3 with 8970.5 + 1 = 8971.5, which the next run must leave
        ' alone.
        Calibrate({s1}, "1")
        ' With overwrite off, s1 is skipped and its output keeps 8971.5; bad.ex3 has no
        ' [EX_BEGIN], so it logs the read failure; the log holds one line per file in pick order.
        Dim log = Calibrate({s1, bad}, "2").TbSaveFileNames.Text
        Assert.Equal({"Same file name exists, Skipped", "Can not Read Data"}, log.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries))
        Assert.Equal(8971.5, Numbers(IO.File.ReadAllLines(Path.Combine(dir, "s1_c.ex3"))(3))(0))
        ' With overwrite on, the file is rewritten: 8970.5 + 2 = 8972.5.
        Calibrate({s1}, "2", overwrite:=True)
        Assert.Equal(8972.5, Numbers(IO.File.ReadAllLines(Path.Combine(dir, "s1_c.ex3"))(3))(0))
        ' 8970.5 - 0.5 = 8970.0, saved in the other folder only.
        Calibrate({s1}, "-0.5", saveFolder:=other)
        Assert.Equal(8970.0, Numbers(IO.File.ReadAllLines(Path.Combine(other, "s1_c.ex3"))(3))(0))
        ' Unchecked with no folder browsed, the files go to the folder the box shows.
        Dim shown = NewFolder()
        Calibrate({s1}, "1", shownFolder:=shown)
        Assert.Equal(8971.5, Numbers(IO.File.ReadAllLines(Path.Combine(shown, "s1_c.ex3"))(3))(0))
        ' A run with no file, and a target that can't be written, end with the controls back on.
        Assert.True(Calibrate({}, "1").ButSelectFiles.Enabled)
        ' A folder that takes the output's name makes the save fail even with overwrite on.
        Directory.CreateDirectory(Path.Combine(dir, "s2_c.ex3"))
        Dim blocked = Calibrate({WriteEx3(dir, "s2.ex3")}, "1", overwrite:=True)
        Assert.Equal("Can Not Save a File", blocked.TbSaveFileNames.Text.Trim())
        Assert.True(blocked.ButEnergyCalibration.Enabled)
    End Sub
End Class

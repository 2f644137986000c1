' Saves the smoothed spectrum in one of three text layouts, reacts to a change of the energy
' conversion constant, and loads an energy grid for interpolation. The save handler picks the
' layout from Flg_SaveFileFormat, proposes a name derived from ReadFileName, and reopens the save
' dialog until the chosen name has the expected extension. It then writes rows of Energy and
' Mt_Smooth. Loading a grid sends the file to one of two readers by extension. Each reader fills
' PublicVariable.IntEnergy, but sets IntDataPoints, clears Flg_IntFileRead and enables
' ButInterpolation only on success. The click handler checks Flg_IntFileRead afterwards to decide
' whether to list the grid.
Imports System.IO
Partial Public Class QConMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by the toolbar button and the menu item. Cur_Path_Param falls back to BL_User_Path
    ''' when it is empty or names a missing folder, so each dialog opens in an existing directory.
    ''' </summary>
    Private Sub SmoothFileSaveStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SmoothFileSaveStripButton1.Click, SmoothedFileSaveToolStripMenuItem.Click
        Dim SaveIndex As Integer
        If PublicVariable.Cur_Path_Param = "" Then PublicVariable.Cur_Path_Param = PublicVariable.BL_User_Path
        If Not Directory.Exists(PublicVariable.Cur_Path_Param) Then PublicVariable.Cur_Path_Param = PublicVariable.BL_User_Path
        ' Flg_SaveFileFormat 0 writes a .qd file with the stored PF header, 1 writes an .ex3 file
        ' with a header and [EX_BEGIN]/[EX_END] markers, and 2 writes a bare .mt table. Any other
        ' value writes nothing.
        Select Case (Flg_SaveFileFormat)

            Case 0
50:
                'create PF format file

                Dim a As Integer
                Dim NameTemp As String    ' return substr of filename
                ' Label 50 is the retry point: an invalid name chosen in the dialog jumps back
                ' here, so the filter, folder and proposed name are set again and the dialog
                ' reopens.
                SaveFileDialog1.Filter = "PF Format file(*.qd)|*.qd"
                SaveFileDialog1.InitialDirectory = PublicVariable.Cur_Path_Param
                'process filename
                For a = Len(PublicVariable.ReadFileName) To 1 Step -1
                    ' Scanning backwards from the last character, a directory separator met first
                    ' means the file part has no extension, so "_s" is appended to the whole path.
                    ' A dot met first splits off the extension: .qd and .ex3 are replaced by "_s",
                    ' .mt is dropped with no suffix, and any other extension is kept with its dot
                    ' turned into an underscore. An empty ReadFileName skips the loop and leaves
                    ' the previous SaveFileName.
                    NameTemp = Mid$(PublicVariable.ReadFileName, a, 1)   ' find the char "." or "\"
                    If NameTemp = IO.Path.DirectorySeparatorChar Then
                        PublicVariable.SaveFileName = Mid$(PublicVariable.ReadFileName, 1, Len(PublicVariable.ReadFileName)) & "_s"
                        Exit For
                    ElseIf NameTemp = "." Then
                        If Strings.Right(Trim(PublicVariable.ReadFileName), 3) = ".qd" Then
                            PublicVariable.SaveFileName = Mid$(PublicVariable.ReadFileName, 1, a - 1) & "_s"
                        ElseIf Strings.Right(Trim(PublicVariable.ReadFileName), 4) = ".ex3" Then
                            PublicVariable.SaveFileName = Mid$(PublicVariable.ReadFileName, 1, a - 1) & "_s"
                        ElseIf Strings.Right(Trim(PublicVariable.ReadFileName), 3) = ".mt" Then
                            PublicVariable.SaveFileName = Mid(PublicVariable.ReadFileName, 1, a - 1)
                        Else
                            ' Replace with a start position returns only the text from that
                            ' position on, so the prefix is concatenated in front, e.g.
                            ' C:\d\run.dat with the dot at 9 gives C:\d\run plus _dat, then
                            ' C:\d\run_dat_s.
                            PublicVariable.SaveFileName = Mid(PublicVariable.ReadFileName, 1, a - 1) & Replace(PublicVariable.ReadFileName, ".", "_", a)
                            PublicVariable.SaveFileName = PublicVariable.SaveFileName & "_s"
                        End If
                        Exit For
                    End If
                Next a
                SaveFileDialog1.FileName = PublicVariable.SaveFileName

                'open save dialog
                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    ' The chosen name is trimmed before testing. A name not ending in .qd, or
                    ' ending in ..qd, shows a warning and jumps back to label 50, so the dialog
                    ' repeats until a valid name or Cancel. Cancel leaves the Select and writes
                    ' nothing.
                    PublicVariable.SaveFileName = SaveFileDialog1.FileName
                    If Strings.Right(Trim(PublicVariable.SaveFileName), 3) <> ".qd" Then
                        MessageBox.Show("file extension error", "File name error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        GoTo 50
                    ElseIf Strings.Right(Trim(PublicVariable.SaveFileName), 4) = "..qd" Then
                        MessageBox.Show("file extension error", "File name error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        GoTo 50
                    Else
                        Dim PfData As String
                        'Get free file number and print data
                        SaveIndex = FreeFile()
                        ' FreeFile gives an unused file number, and OpenMode.Output creates or
                        ' overwrites the file.
                        FileOpen(SaveIndex, PublicVariable.SaveFileName, OpenMode.Output)
                        Dim co As Integer
                        'write pf file header
                        For co = 0 To 4
                            PrintLine(SaveIndex, PF_Header(co))
                        Next co
                        'change transmission mode to MT
                        If RButTrans.Checked = True Then
                            PrintLine(SaveIndex, LSet(PF_Header(5), 11) & "Transmission( 2)" & Mid(PF_Header(5), 28))
                        ElseIf RButFluo.Checked = True Then
                            PrintLine(SaveIndex, LSet(PF_Header(5), 11) & "Fluorescence( 3)" & Mid(PF_Header(5), 28))
                        Else
                            PrintLine(SaveIndex, PF_Header(5))
                        End If

                        ' The remaining header lines up to PF_Header_Line - 1 are copied, so
                        ' PF_Header must hold at least that many entries.
                        For co = 6 To PF_Header_Line - 1
                            PrintLine(SaveIndex, PF_Header(co))
                        Next co

                        ' CreatPfFormatData(0, PfData) is called first, and PfData then goes out
                        ' as a single PrintLine after the header.
                        CreatPfFormatData(0, PfData)
                        PrintLine(SaveIndex, PfData)
                        ' FileClose with no arguments closes every file opened with FileOpen,
                        ' including SaveIndex.
                        FileClose()
                    End If

                End If

            Case 1
200:
                'create ex3 format file

                Dim a As Integer
                Dim NameTemp As String    ' return substr of filename

                ' Same retry pattern as the PF branch, using label 200 and the .ex3 filter.
                SaveFileDialog1.Filter = "ex3 file(*.ex3)|*.ex3"
                SaveFileDialog1.InitialDirectory = PublicVariable.Cur_Path_Param
                'process filename
                For a = Len(PublicVariable.ReadFileName) To 1 Step -1
                    ' Name derivation matches the PF branch: .qd and .ex3 become "_s", .mt is
                    ' dropped without a suffix, and other extensions become "_ext_s".
                    NameTemp = Mid$(PublicVariable.ReadFileName, a, 1)   ' find the char "." or "\"
                    If NameTemp = IO.Path.DirectorySeparatorChar Then
                        PublicVariable.SaveFileName = Mid$(PublicVariable.ReadFileName, 1, Len(PublicVariable.ReadFileName)) & "_s"
                        Exit For
                    ElseIf NameTemp = "." Then
                        If Strings.Right(Trim(PublicVariable.ReadFileName), 3) = ".qd" Then
                            PublicVariable.SaveFileName = Mid$(PublicVariable.ReadFileName, 1, a - 1) & "_s"
                        ElseIf Strings.Right(Trim(PublicVariable.ReadFileName), 4) = ".ex3" Then
                            PublicVariable.SaveFileName = Mid$(PublicVariable.ReadFileName, 1, a - 1) & "_s"
                        ElseIf Strings.Right(Trim(PublicVariable.ReadFileName), 3) = ".mt" Then
                            PublicVariable.SaveFileName = Mid(PublicVariable.ReadFileName, 1, a - 1)
                        Else
                            PublicVariable.SaveFileName = Mid(PublicVariable.ReadFileName, 1, a - 1) & Replace(PublicVariable.ReadFileName, ".", "_", a)
                            PublicVariable.SaveFileName = PublicVariable.SaveFileName & "_s"
                        End If
                        Exit For
                    End If
                Next a
                SaveFileDialog1.FileName = PublicVariable.SaveFileName

                'open save dialog
                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    ' An invalid name returns to label 200, and a valid one jumps to label 1000 to
                    ' write.
                    PublicVariable.SaveFileName = SaveFileDialog1.FileName
                    If Strings.Right(Trim(PublicVariable.SaveFileName), 4) <> ".ex3" Then
                        MessageBox.Show("file extension error", "File name error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        GoTo 200
                    ElseIf Strings.Right(Trim(PublicVariable.SaveFileName), 5) = "..ex3" Then
                        MessageBox.Show("file extension error", "File name error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        GoTo 200
                    Else
                        GoTo 1000   ' read ex3 header
                    End If
                Else
                    ' Cancel must jump to label 100 because label 1000 follows inside this same
                    ' Case; falling through would write the file anyway.
                    GoTo 100
                End If

1000:
                'create ex3 format file
                If Flg_FileFormat = 0 Then
                    'creat ex3 header
                    Call CreatEx3Header(Trim(CBAbsAtom.Text), Trim(CBEdge.Text))
                    'print header to file
                    Dim PrintTemp As String
                    ' When Flg_FileFormat is 0, the header is first rebuilt by CreatEx3Header from
                    ' the trimmed CBAbsAtom and CBEdge texts, and this branch also writes the
                    ' [EX_BEGIN] line itself. Otherwise the stored Ex3_Header is written as is,
                    ' with no marker added here.
                    PrintTemp = Ex3_Header
                    'Get free file number and print data
                    SaveIndex = FreeFile()
                    FileOpen(SaveIndex, PublicVariable.SaveFileName, OpenMode.Output)
                    ' Print writes the header text without a line end, and the following
                    ' PrintLine() ends that line.
                    Print(SaveIndex, PrintTemp)
                    PrintLine(SaveIndex)
                    PrintLine(SaveIndex, "[EX_BEGIN]")
                Else
                    'print header to file
                    Dim PrintTemp As String
                    PrintTemp = Ex3_Header
                    'Get free file number and print data
                    SaveIndex = FreeFile()
                    FileOpen(SaveIndex, PublicVariable.SaveFileName, OpenMode.Output)
                    Print(SaveIndex, PrintTemp)
                    PrintLine(SaveIndex)
                End If
                ' print data
                For a = 0 To DataPoints - 1
                    ' Each row is Energy with eight decimals, padded by TAB(17) to column 17, then
                    ' Mt_Smooth with eight decimals; e.g. 8979.5 and 0.25 give 8979.50000000,
                    ' spaces, then 0.25000000. ReadEnergyIntFile reads back the first field of
                    ' such rows. A DataPoints of 0 writes no rows.
                    PrintLine(SaveIndex, Format(Energy(a), "######.00000000"), TAB(17), Format(Mt_Smooth(a), "0.00000000"))
                Next a

                PrintLine(SaveIndex)
                ' A blank line and then [EX_END] close the block, and ReadEnergyIntFile stops at
                ' that marker.
                PrintLine(SaveIndex, "[EX_END]")
                FileClose()
            Case 2
300:
                'create mt format file

                Dim a As Integer
                Dim NameTemp As String    ' return substr of filename

                SaveFileDialog1.Filter = "mt file(*.mt)|*.mt"
                SaveFileDialog1.InitialDirectory = PublicVariable.Cur_Path_Param
                'process filename
                For a = Len(PublicVariable.ReadFileName) To 1 Step -1
                    ' Unlike the PF and ex3 branches, a .mt source here also gets "_s", while any
                    ' other extension becomes "_ext" with no "_s".
                    NameTemp = Mid$(PublicVariable.ReadFileName, a, 1)   ' find the char "." or "\"
                    If NameTemp = IO.Path.DirectorySeparatorChar Then
                        PublicVariable.SaveFileName = Mid$(PublicVariable.ReadFileName, 1, Len(PublicVariable.ReadFileName)) & "_s"
                        Exit For
                    ElseIf NameTemp = "." Then
                        If Strings.Right(Trim(PublicVariable.ReadFileName), 3) = ".qd" Then
                            PublicVariable.SaveFileName = Mid$(PublicVariable.ReadFileName, 1, a - 1) & "_s"
                        ElseIf Strings.Right(Trim(PublicVariable.ReadFileName), 4) = ".ex3" Then
                            PublicVariable.SaveFileName = Mid$(PublicVariable.ReadFileName, 1, a - 1) & "_s"
                        ElseIf Strings.Right(Trim(PublicVariable.ReadFileName), 3) = ".mt" Then
                            PublicVariable.SaveFileName = Mid$(PublicVariable.ReadFileName, 1, a - 1) & "_s"
                        Else
                            PublicVariable.SaveFileName = Mid(PublicVariable.ReadFileName, 1, a - 1) & Replace(PublicVariable.ReadFileName, ".", "_", a)
                        End If
                        Exit For
                    End If
                Next a
                SaveFileDialog1.FileName = PublicVariable.SaveFileName

                'open save dialog
                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    ' Invalid names jump back to label 300; Cancel just leaves the Select.
                    PublicVariable.SaveFileName = SaveFileDialog1.FileName
                    If Strings.Right(Trim(PublicVariable.SaveFileName), 3) <> ".mt" Then
                        MessageBox.Show("file extension error", "File name error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        GoTo 300
                    ElseIf Strings.Right(Trim(PublicVariable.SaveFileName), 4) = "..mt" Then
                        MessageBox.Show("file extension error", "File name error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        GoTo 300
                    Else

                        'Get free file number and print data
                        SaveIndex = FreeFile()
                        ' Only data rows are written, with no header or markers. This is the
                        ' layout ReadEnergyIntMtFile reads as a grid, treating every nonblank line
                        ' as one point.
                        FileOpen(SaveIndex, PublicVariable.SaveFileName, OpenMode.Output)
                        ' print data
                        For a = 0 To DataPoints - 1
                            PrintLine(SaveIndex, Format(Energy(a), "######.00000000"), TAB(17), Format(Mt_Smooth(a), "0.00000000"))
                        Next a

                        FileClose()
                    End If
                End If

        End Select
100:
    End Sub

    ''' <summary>
    ''' Index 0 stores 12398.52 and index 1 stores 12398.1 in PublicConst.EAfactor; any other index
    ''' keeps the old value. The factor is stored before the early exits, so later calculations use
    ''' it even when nothing is recomputed here.
    ''' </summary>
    Private Sub CBEtoAConstant_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBEtoAConstant.SelectedIndexChanged
        If CBEtoAConstant.SelectedIndex = 0 Then
            PublicConst.EAfactor = 12398.52
        ElseIf CBEtoAConstant.SelectedIndex = 1 Then
            PublicConst.EAfactor = 12398.1
        End If
        ' Recalculation is skipped while Flg_Read is 1, or when Flg_FileFormat is 1 or 2.
        If Flg_Read = 1 Then Exit Sub
        If Flg_FileFormat = 1 Then Exit Sub    ' if data isn't PF file, Exit
        If Flg_FileFormat = 2 Then Exit Sub     ' if data is nodefined

        CalcEnergy()
        PlotReadData()
        ' After CalcEnergy and PlotReadData refresh the energies and the plot, the interpolated
        ' result belongs to the old energy scale. It is therefore cleared, its save controls are
        ' disabled and its labels are hidden. Array.Clear throws if Int_Mt holds fewer than 8911
        ' elements.
        Array.Clear(Int_Mt, 0, 8911)
        InterpolatedFileSaveStripButton1.Enabled = False
        InterpolatedFileSaveMenuItem.Enabled = False
        LblIntDataIs.Visible = False
        LblIntSourceData.Visible = False
    End Sub

    Private Sub ButReadIntFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButReadIntFile.Click
        If PublicVariable.Cur_Path_Param = "" Then PublicVariable.Cur_Path_Param = PublicVariable.BL_User_Path
        If Not Directory.Exists(PublicVariable.Cur_Path_Param) Then PublicVariable.Cur_Path_Param = PublicVariable.BL_User_Path

        OpenFileDialog1.Filter = "interpolation file(*.intp)|*.intp|ex3 file(*.ex3)|*.ex3|mt file(*.mt)|*.mt"
        OpenFileDialog1.InitialDirectory = PublicVariable.Cur_Path_Param
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            PublicVariable.ReadIntFileName = OpenFileDialog1.FileName
            ' The flag is set to 1 before reading, and a reader resets it to 0 only when the whole
            ' grid passes. After the call it therefore tells whether loading succeeded.
            Flg_IntFileRead = 1
            ' A name ending in .mt goes to ReadEnergyIntMtFile, which reads every line. Names
            ' ending in .ex3 or .intp go to ReadEnergyIntFile, which reads only between [EX_BEGIN]
            ' and [EX_END]. Any other ending shows an error and leaves Flg_IntFileRead at 1.
            If Strings.Right(Trim(PublicVariable.ReadIntFileName), 3) = ".mt" Then      'read ".mt" file
                ReadEnergyIntMtFile(PublicVariable.ReadIntFileName)
            ElseIf Strings.Right(Trim(PublicVariable.ReadIntFileName), 4) = ".ex3" Then     'read ".ex3" file
                ReadEnergyIntFile(PublicVariable.ReadIntFileName)
            ElseIf Strings.Right(Trim(PublicVariable.ReadIntFileName), 5) = ".intp" Then     'read ".intp" file
                ReadEnergyIntFile(PublicVariable.ReadIntFileName)
            Else
                MessageBox.Show("Read File Error", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' The interpolated-save controls are disabled whether or not the read succeeded. On
            ' failure the handler stops here, and the previous file name and list stay on screen.
            InterpolatedFileSaveStripButton1.Enabled = False
            InterpolatedFileSaveMenuItem.Enabled = False
            If Flg_IntFileRead = 1 Then Exit Sub
            Dim aa As Integer
            Dim TempAS As String
            ' The memo gets a count line and then one formatted energy per line, e.g. "3 points"
            ' followed by three energies.
            TempAS = Trim(PublicVariable.IntDataPoints) & " points" & vbCrLf
            For aa = 0 To PublicVariable.IntDataPoints - 1
                TempAS = TempAS & Format(PublicVariable.IntEnergy(aa), "######.00000000") & vbCrLf
            Next aa

            LblIntEFilename.Text = PublicVariable.ReadIntFileName
            TBIntmemo.Text = TempAS
        End If
    End Sub

    Private Sub ReadEnergyIntFile(ByVal FName As String)
        Dim aa, bb As Integer, TempStr, Ch As String
        Dim FileNum As Integer      'define file index number
        FileNum = FreeFile()        'set fileindex
        FileOpen(FileNum, FName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)  'open file
        aa = 0
        Dim LOOPC As Integer
        LOOPC = 0
        Try
            ' find start of data in [EX_BEGIN] to READ
            Do
                ' Lines are trimmed, and at most 10000 lines are read while looking for
                ' [EX_BEGIN]. Reaching that count shows an error and closes the file, and reaching
                ' the end of the file makes LineInput throw, which is caught below.
                If LOOPC = 10000 Then
                    ' File format maybe error, so warning and return main form
                    MessageBox.Show("Can Not Read File", "Error", MessageBoxButtons.OK)
                    FileClose()
                    Exit Sub
                End If
                TempStr = Trim(LineInput(FileNum))
                LOOPC = LOOPC + 1
            Loop Until TempStr = "[EX_BEGIN]"
        Catch err As Exception
            MessageBox.Show("Can not Read the File", "Read File Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            FileClose()
            Exit Sub
        End Try

        LOOPC = 0
        Try
            ' Each nonblank line before [EX_END] adds its first field to IntEnergy(aa), and the
            ' marker line itself is not parsed. Running out of lines first makes LineInput throw,
            ' which is reported as Illegal File Format.
            TempStr = Trim(LineInput(FileNum))
            Do      ' read data
                If Len(TempStr) Then    ' filter blank line
                    ' The first 14 characters are scanned for a space or tab, and the text up to
                    ' it is trimmed. Without a separator, the first 14 characters are used. E.g.
                    ' 8979.50000000 followed by spaces splits at 14. A bare 8980.0 yields empty
                    ' characters past its end until bb reaches 14, and then the whole line is
                    ' used.
                    For bb = 1 To 14
                        Ch = Mid$(TempStr, bb, 1)  ' find the "space" or "tab" to filter the data
                        If Ch = " " Then
                            PublicVariable.IntEnergy(aa) = Trim(Mid$(TempStr, 1, bb))
                            Exit For
                        ElseIf Ch = vbTab Then
                            PublicVariable.IntEnergy(aa) = Trim(Mid$(TempStr, 1, bb))
                            Exit For
                        ElseIf bb = 14 Then
                            PublicVariable.IntEnergy(aa) = Trim(Mid$(TempStr, 1, 14))
                            Exit For
                        End If

                    Next bb
                    aa = aa + 1
                End If
                TempStr = Trim(LineInput((FileNum)))
            Loop Until Trim$(TempStr) = "[EX_END]"
        Catch Ex As Exception
            MessageBox.Show("Illegal File Format", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            FileClose()
            Exit Sub
        End Try
        ' Only the end points are tested, and the grid is assumed to be ascending. It is rejected
        ' when it holds no point, starts at or above MaxEnergy() or ends at or below MinEnergy(),
        ' so a grid that only partly overlaps the data is accepted.
        If PublicVariable.IntEnergy(0) >= MaxEnergy() Then
            MessageBox.Show("Input Energy step is out of Range", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            FileClose()
            Exit Sub
        End If
        If aa = 0 OrElse PublicVariable.IntEnergy(aa - 1) <= MinEnergy() Then
            MessageBox.Show("Input Energy step is out of Range", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            FileClose()
            Exit Sub
        End If

        ' Only on success is IntDataPoints updated and Flg_IntFileRead cleared. On any earlier
        ' exit the leading IntEnergy entries are already overwritten, while IntDataPoints keeps
        ' its old count.
        FileClose()
        PublicVariable.IntDataPoints = aa            ' Get the total data points
        Flg_IntFileRead = 0
        ButInterpolation.Enabled = True
    End Sub

    ''' <summary>
    ''' Reads a headerless grid in which every nonblank line is one point, parsed like
    ''' ReadEnergyIntFile. The FileOpen handle is never read from: a failure to open it is reported
    ''' and ends the sub, and the lines come from a separate StreamReader on the same path.
    ''' </summary>
    Private Sub ReadEnergyIntMtFile(ByVal FName As String)
        Dim aa, FileNum, bb As Integer, Ch, TempStr As String
        Try
            FileNum = FreeFile()        'set fileindex
            FileOpen(FileNum, FName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)  'open file
        Catch ex As Exception
            MessageBox.Show("Can not Read the File", "Read File Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            FileClose()
            Exit Sub
        End Try

        Dim fread As StreamReader = New StreamReader(FName)
        aa = 0
        ' On an empty file, ReadLine returns Nothing, which Trim$ turns into an empty string, so
        ' the blank-line test skips it.
        TempStr = fread.ReadLine
        TempStr = Trim$(TempStr)
        Try
            Do                                  ' read data
                If Len(TempStr) Then    ' filter blank line
                    For bb = 1 To 14
                        Ch = Mid$(TempStr, bb, 1)  ' find the "space" or "tab" to filter the data
                        If Ch = " " Then
                            PublicVariable.IntEnergy(aa) = Trim(Mid$(TempStr, 1, bb))
                            Exit For
                        ElseIf Ch = vbTab Then
                            PublicVariable.IntEnergy(aa) = Trim(Mid$(TempStr, 1, bb))
                            Exit For
                        ElseIf bb = 14 Then
                            PublicVariable.IntEnergy(aa) = Trim(Mid$(TempStr, 1, 14))
                            Exit For
                        End If
                    Next bb
                    aa = aa + 1
                End If
                ' Peek below zero means no characters remain, so the loop ends right after the
                ' last line is parsed and no end marker is needed.
                If fread.Peek < 0 Then Exit Do
                TempStr = fread.ReadLine
                TempStr = Trim$(TempStr)
            Loop
        Catch Ex As Exception
            MessageBox.Show("Illegal File Format", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fread.Close()
            FileClose()
            Exit Sub
        End Try

        ' With aa at 0, this test reads a leftover IntEnergy(0), but the next test rejects an
        ' empty grid either way with the same message.
        If PublicVariable.IntEnergy(0) >= MaxEnergy() Then
            MessageBox.Show("Input Energy step is out of Range", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            fread.Close()
            FileClose()
            Exit Sub
        End If
        If aa = 0 OrElse PublicVariable.IntEnergy(aa - 1) <= MinEnergy() Then
            MessageBox.Show("Input Energy step is out of Range", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            fread.Close()
            FileClose()
            Exit Sub
        End If

        fread.Close()
        FileClose()
        ' On success this reader finishes the same way as ReadEnergyIntFile: it stores the count,
        ' clears the flag and enables ButInterpolation.
        PublicVariable.IntDataPoints = aa            ' Get the total data points
        Flg_IntFileRead = 0
        ButInterpolation.Enabled = True
    End Sub


End Class

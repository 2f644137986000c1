' Writes smoothed spectra into a separate save folder, reads saved smoothing conditions back into
' the form's controls, and refreshes the format labels after a format is chosen. Both save
' routines take the input path, keep only the text after its last directory separator, and rename
' it with the shared Identifier according to PublicVariable.Flg_FileFormat. They then write Energy
' and Mt_Smooth rows to SaveFilePath and report the outcome through Flg_SaveData: 0 when written,
' 2 when an existing file was left alone because Flg_OverWrite is 0. The condition reader walks a
' .sm file one non-blank line at a time in a fixed order and stops after the number of blocks the
' file declares. MaxEnergy and MinEnergy scan the first DataPoints entries of Energy.
Imports System.IO

Partial Public Class MDSmooth
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes an .ex3 file: the Ex3_Header text, the data rows, a blank line and an [EX_END]
    ''' marker. Flg only matters for PF input, where 0 and 1 pick the renaming rule. SaveName
    ''' returns the full target path once it has been built.
    ''' </summary>
    Private Sub SaveExDataToOtherFolder(ByVal name As String, ByVal Points As Integer, ByVal Flg As Integer, ByRef SaveName As String)
        Dim i As Integer
        Dim FChar As String
        Dim File_name As String

        'ファイル名のみ抜き出す
        ' The scan runs from the end, so the last backslash wins and File_name is everything after
        ' it.
        For i = Len(name) To 1 Step -1
            FChar = Mid(name, i, 1)
            If FChar = IO.Path.DirectorySeparatorChar Then
                File_name = Mid(name, i + 1)
                Exit For
            ElseIf i = 1 Then
                ' A name with no separator makes the method return without writing, so SaveName
                ' and Flg_SaveData keep their previous values.
                Exit Sub
            End If
        Next i

        Select Case PublicVariable.Flg_FileFormat
            Case 0 'PF Format
                Select Case Flg
                    Case 0 'The data was inputed from blacklite
                        ' Drops the last three characters, assuming a three-character extension
                        ' such as ".qd". For example, with Identifier "A", "run01.qd" becomes
                        ' "run01_A.ex3".
                        File_name = Mid(File_name, 1, Len(File_name) - 3) & "_" & Trim(Identifier) & ".ex3"

                    Case 1 'The data was inputed from other file
                        'ファイル末端の.cz,.xd等を除く
                        For i = Len(File_name) To 1 Step -1
                            FChar = Mid(File_name, i, 1)
                            If FChar = "." Then
                                ' The check looks at the end of the whole name, not at the dot
                                ' just found, so the ".qd" rule only applies when the name really
                                ' ends in ".qd".
                                If Strings.Right(Trim(File_name), 3) = ".qd" Then
                                    File_name = Mid(File_name, 1, Len(File_name) - 3) & "_" & Trim(Identifier) & ".ex3"
                                Else
                                    ' Replace with a start position returns only the text from
                                    ' that position on, so the extension is kept as a suffix. For
                                    ' example, "scan.xd" with the dot at 5 gives "scan" & "_xd",
                                    ' and the result is "scan_xd_A.ex3".
                                    File_name = Mid(File_name, 1, i - 1) & Replace(File_name, ".", "_", i, , CompareMethod.Binary) & "_" & Trim(Identifier) & ".ex3"
                                End If
                                Exit For
                            ElseIf i = 1 Then
                                ' Reached only when no dot was found, so the whole name is kept,
                                ' e.g. "scan" becomes "scan_A.ex3".
                                File_name = File_name & "_" & Trim(Identifier) & ".ex3"
                            End If
                        Next i
                End Select

            Case 1 'Rex format
                ' Rex input drops a four-character extension, e.g. "run01.ex3" becomes
                ' "run01_A.ex3".
                File_name = Mid(File_name, 1, Len(File_name) - 4) & "_" & Trim(Identifier) & ".ex3"
            Case 2 'mt file
                ' Mt input produces no .ex3 output; SaveName and Flg_SaveData are left untouched.
                Exit Sub
        End Select

        'Save file pathを決定
        SaveName = SaveFilePath & "\" & File_name
        ' SaveName is already set when the overwrite check fails, so the caller can still see
        ' which path was skipped. FileClose with no arguments closes every file opened through
        ' FileOpen.
        If System.IO.File.Exists(SaveName) = True Then
            If Flg_OverWrite = 0 Then
                Flg_SaveData = 2
                FileClose()
                Exit Sub
            End If
        End If

        Dim FileNum As Integer
        FileNum = FreeFile()
        ' Output mode creates the file, or truncates an existing one when overwriting is allowed.
        FileOpen(FileNum, SaveName, OpenMode.Output)
        Print(FileNum, Ex3_Header)
        ' A PrintLine with no data ends the line that Print started with the header.
        PrintLine(FileNum)
        For i = 0 To Points - 1
            ' Rows use indices 0 to Points-1, so Points must not exceed the filled length of
            ' Energy or Mt_Smooth. The "#" placeholders print no leading zero, so 0.5 appears as
            ' ".50000000". TAB(17) starts the smoothed value at column 17.
            PrintLine(FileNum, Format(Energy(i), "######.00000000"), TAB(17), Format(Mt_Smooth(i), "0.00000000"))
        Next i
        PrintLine(FileNum)
        PrintLine(FileNum, "[EX_END]")
        ' The header is cleared after each write, so the next .ex3 save needs Ex3_Header filled
        ' again.
        Ex3_Header = ""
        Flg_SaveData = 0
        FileClose()
    End Sub

    ''' <summary>
    ''' Uses the same renaming rules as the .ex3 writer but with a ".mt" extension. It also accepts
    ''' mt input, and it writes only the two-column rows, with no header or end marker.
    ''' </summary>
    Private Sub SaveMtFileToOtherFolder(ByVal name As String, ByVal Points As Integer, ByVal Flg As Integer, ByRef SaveName As String)
        Dim i As Integer
        Dim FChar As String
        Dim File_name As String

        'ファイル名のみ抜き出す
        For i = Len(name) To 1 Step -1
            FChar = Mid(name, i, 1)
            If FChar = IO.Path.DirectorySeparatorChar Then
                File_name = Mid(name, i + 1)
                Exit For
            ElseIf i = 1 Then
                Exit Sub
            End If
        Next i

        Select Case PublicVariable.Flg_FileFormat
            Case 0 'PF Format
                Select Case Flg
                    Case 0 'The data was inputed from blacklite
                        File_name = Mid(File_name, 1, Len(File_name) - 3) & "_" & Trim(Identifier) & ".mt"

                    Case 1 'The data was inputed from other file
                        'ファイル末端の.cz,.xd等を除く
                        For i = Len(File_name) To 1 Step -1
                            FChar = Mid(File_name, i, 1)
                            If FChar = "." Then
                                If Strings.Right(Trim(File_name), 3) = ".qd" Then
                                    File_name = Mid(File_name, 1, Len(File_name) - 3) & "_" & Trim(Identifier) & ".mt"
                                Else
                                    File_name = Mid(File_name, 1, i - 1) & Replace(File_name, ".", "_", i, , CompareMethod.Binary) & "_" & Trim(Identifier) & ".mt"
                                End If
                                Exit For
                            ElseIf i = 1 Then
                                File_name = File_name & "_" & Trim(Identifier) & ".mt"
                            End If
                        Next i
                End Select
            Case 1 'Rex format
                File_name = Mid(File_name, 1, Len(File_name) - 4) & "_" & Trim(Identifier) & ".mt"
            Case 2 'mt file
                ' Mt input drops ".mt" and re-adds it after the identifier, e.g. "a.mt" becomes
                ' "a_A.mt".
                File_name = Mid(File_name, 1, Len(File_name) - 3) & "_" & Trim(Identifier) & ".mt"
        End Select

        'Save file pathを決定
        SaveName = SaveFilePath & "\" & File_name
        If System.IO.File.Exists(SaveName) = True Then
            If Flg_OverWrite = 0 Then
                Flg_SaveData = 2
                FileClose()
                Exit Sub
            End If
        End If

        Dim FileNum As Integer
        FileNum = FreeFile()
        FileOpen(FileNum, SaveName, OpenMode.Output)
        For i = 0 To Points - 1
            PrintLine(FileNum, Format(Energy(i), "######.00000000"), TAB(17), Format(Mt_Smooth(i), "0.00000000"))
        Next i
        ' Success is reported in the same way as the .ex3 writer, through Flg_SaveData = 0.
        Flg_SaveData = 0
        FileClose()
    End Sub

    'The function of finding Maximum Energy of raw data
    Private Function MaxEnergy() As Double
        Dim i As Integer
        ' Seeding with Energy(0) means that with DataPoints of 1 or less the loop never runs and
        ' Energy(0) is returned. Energy must hold at least one element.
        MaxEnergy = Energy(0)
        For i = 1 To DataPoints - 1
            If Energy(i) >= MaxEnergy Then
                MaxEnergy = Energy(i)
            End If
        Next i
    End Function

    'The function of finding Minimum Energy of raw data
    Private Function MinEnergy() As Double
        Dim i As Integer
        ' Uses the same seeding as MaxEnergy, so it has the same single-point behaviour.
        MinEnergy = Energy(0)
        For i = 1 To DataPoints - 1
            If Energy(i) <= MinEnergy Then
                MinEnergy = Energy(i)
            End If
        Next i
    End Function

    Private Sub MDSmooth_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Releases the application-wide mutex held in AppMutex before the form disposes itself.
        AppMutex.Close()
        Me.Dispose()
    End Sub

    Private Sub ButReadSmData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButReadSmData.Click
        ' An empty or no-longer-existing remembered folder falls back to BL_User_Path, so the
        ' dialog always opens on a real directory.
        If Cur_Path_Param = "" Then
            Cur_Path_Param = BL_User_Path
        End If
        If System.IO.Directory.Exists(Cur_Path_Param) = False Then
            Cur_Path_Param = BL_User_Path
        End If
        OpenFileDialog1.Filter = "smoothing file(*.sm)|*.sm"
        OpenFileDialog1.InitialDirectory = Cur_Path_Param
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim FileNum As Integer
            Dim Instr As String, Instr2 As String
            'File 1
            Instr = OpenFileDialog1.FileName
            Me.Refresh()

            Try
                FileNum = FreeFile()
                ' Each Do...Loop While below reads the next non-blank line. If the file ends
                ' early, LineInput throws, and the Catch shows "Read File Error".
                FileOpen(FileNum, Instr, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                ' The first non-blank line must be exactly this section title. Exit Sub inside the
                ' Try still runs Finally, so the file is closed.
                If Trim(Instr) <> "[A Smoothing Condition]" Then

                    System.Windows.Forms.MessageBox.Show("wrong file format", "read file error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                    Exit Sub
                End If
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                ' Takes the text after the last colon and trims it. The file stores a 1-based
                ' block count, so "Blocks: 2" selects index 1. A non-numeric or out-of-range count
                ' throws and lands in the Catch.
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                CBSmoothBlock.SelectedIndex = CInt(Instr2) - 1
                ' Block 1 layout: two lines are skipped, then the start value, the end value, the
                ' method, the points and the step are read. Blocks 2 to 4 repeat the same layout.
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                TBSmoothSt1.Text = Instr2
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                TBSmoothEd1.Text = Instr2
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                ' Method names must match exactly, including case. An unknown name stops the read,
                ' but controls already filled keep their new values.
                If Instr2 = "Average" Then
                    RButAverage1.Checked = True
                ElseIf Instr2 = "S-G" Then
                    RButSG1.Checked = True
                ElseIf Instr2 = "Do not Smooth" Then
                    RButNoSmooth1.Checked = True
                Else
                    System.Windows.Forms.MessageBox.Show("wrong file format", "read file error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                    Exit Sub
                End If
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                CBSmoothPoints1.Text = Instr2
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                CBSmoothstep1.Text = Instr2
                ' After each block, reading stops once the declared block count is reached, so
                ' blocks beyond it are never read.
                If CBSmoothBlock.SelectedIndex = 0 Then
                    Exit Sub
                End If

                ' These two reads skip the lines that come before block 2's start value, matching
                ' the layout of block 1.
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                TBSmoothSt2.Text = Instr2
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                TBSmoothEd2.Text = Instr2
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                If Instr2 = "Average" Then
                    RButAverage2.Checked = True
                ElseIf Instr2 = "S-G" Then
                    RButSG2.Checked = True
                ElseIf Instr2 = "Do not Smooth" Then
                    RButNoSmooth2.Checked = True
                Else
                    System.Windows.Forms.MessageBox.Show("wrong file format", "read file error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                    Exit Sub
                End If
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                CBSmoothPoints2.Text = Instr2
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                CBSmoothstep2.Text = Instr2
                ' Stops here when the file declares two blocks.
                If CBSmoothBlock.SelectedIndex = 1 Then
                    Exit Sub
                End If

                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                TBSmoothSt3.Text = Instr2
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                TBSmoothEd3.Text = Instr2
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                If Instr2 = "Average" Then
                    RButAverage3.Checked = True
                ElseIf Instr2 = "S-G" Then
                    RButSG3.Checked = True
                ElseIf Instr2 = "Do not Smooth" Then
                    RButNoSmooth3.Checked = True
                Else
                    System.Windows.Forms.MessageBox.Show("wrong file format", "read file error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                    Exit Sub
                End If
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                CBSmoothPoints3.Text = Instr2
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                CBSmoothstep3.Text = Instr2
                ' Stops here when the file declares three blocks.
                If CBSmoothBlock.SelectedIndex = 2 Then
                    Exit Sub
                End If

                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                TBSmoothSt4.Text = Instr2
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                TBSmoothEd4.Text = Instr2
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                If Instr2 = "Average" Then
                    RButAverage4.Checked = True
                ElseIf Instr2 = "S-G" Then
                    RButSG4.Checked = True
                ElseIf Instr2 = "Do not Smooth" Then
                    RButNoSmooth4.Checked = True
                Else
                    System.Windows.Forms.MessageBox.Show("wrong file format", "read file error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                    Exit Sub
                End If
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                CBSmoothPoints4.Text = Instr2
                Do
                    Instr = LineInput(FileNum)
                Loop While Len(Trim(Instr)) = 0
                Instr2 = Trim(Mid(Instr, FindColon(Instr) + 1, Len(Trim(Instr))))
                CBSmoothstep4.Text = Instr2
                ' Stops here when the file declares four blocks.
                If CBSmoothBlock.SelectedIndex = 3 Then
                    Exit Sub
                End If

                ' Reached only when the selected block index is above 3, meaning more blocks are
                ' declared than the four this form reads.
                System.Windows.Forms.MessageBox.Show("Check Smoothing Blocks", "read file error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)

            Catch exp As System.Exception
                System.Windows.Forms.MessageBox.Show("Read File Error", "Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
            Finally
                ' Closes every file opened through FileOpen, including after a format error or an
                ' exception.
                FileClose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the position of the last colon, or 0 when there is none. For example, "Start: 1.5"
    ''' gives 6, and the caller's Mid from 7 yields "1.5". With 0, the whole line is used as the
    ''' value, and any value that itself contains a colon is cut after its last colon.
    ''' </summary>
    Private Function FindColon(ByVal instr As String) As Integer
        Dim i As Integer
        FindColon = 0
        For i = 1 To Len(instr)
            If Mid(instr, i, 1) = ":" Then
                FindColon = i
            End If
        Next i
    End Function

    ''' <summary>
    ''' Only when the dialog returns OK are the smoothing and add-file buttons disabled, the file
    ''' list cleared and the input and output format labels rewritten from the PublicVariable flags.
    ''' </summary>
    Private Sub ButSelectFormat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButSelectFormat.Click
        Dim DialogSelectF As New MEIntSelectF
        If DialogSelectF.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ButDataSmoothing.Enabled = False
            ButAddFiles.Enabled = False
            TbFileNames.Text = ""
            Select Case PublicVariable.Flg_FileFormat
                Case 0
                    LblInputFormat.Text = "PF Format"
                Case 1
                    LblInputFormat.Text = "Rex Format (*.ex3)"
                Case 2
                    LblInputFormat.Text = "Mt File (*.mt)"
                ' Any flag value outside 0 to 2 shows "Error" rather than leaving the old label.
                Case Else
                    LblInputFormat.Text = "Error"
            End Select

            Select Case PublicVariable.Flg_SaveFileFormat 'The parameters of data convert tab
                Case 0 'PF format
                    LblOutputFormat.Text = "PF Format (*.qd)"
                Case 1 'Rex format
                    LblOutputFormat.Text = "Rex Format (*.ex3)"
                Case 2 'mt file
                    LblOutputFormat.Text = "Mt File (*.mt)"
                Case Else
                    LblOutputFormat.Text = "Error"
            End Select
        End If

        ' This block runs even if the dialog was cancelled, so the label always reflects the
        ' current flags. Parameters appear only for PF input, and the absorber atom and edge
        ' appear only when the output is Rex. A detection mode or angle value other than 0 or 1
        ' leaves the label unchanged.
        If PublicVariable.Flg_FileFormat = 0 Then
            If PublicVariable.Flg_SaveFileFormat = 1 Then
                If PublicVariable.Flg_DetectionMode = 0 Then
                    If PublicVariable.Flg_Angle = 0 Then
                        LblConvParameter.Text = "Mode:Trans, Angle:Obs, Abs:" & Trim(PublicVariable.AbsAtom) & ", Edge:" & Trim(PublicVariable.AbsEdge)
                    ElseIf PublicVariable.Flg_Angle = 1 Then
                        LblConvParameter.Text = "Mode:Trans, Angle:Cal, Abs:" & Trim(PublicVariable.AbsAtom) & ", Edge:" & Trim(PublicVariable.AbsEdge)
                    End If
                ElseIf PublicVariable.Flg_DetectionMode = 1 Then
                    If PublicVariable.Flg_Angle = 0 Then
                        LblConvParameter.Text = "Mode:Fluo, Angle:Obs, Abs:" & Trim(PublicVariable.AbsAtom) & ", Edge:" & Trim(PublicVariable.AbsEdge)
                    ElseIf PublicVariable.Flg_Angle = 1 Then
                        LblConvParameter.Text = "Mode:Fluo, Angle:Cal, Abs:" & Trim(PublicVariable.AbsAtom) & ", Edge:" & Trim(PublicVariable.AbsEdge)
                    End If
                End If
            Else
                If PublicVariable.Flg_DetectionMode = 0 Then
                    If PublicVariable.Flg_Angle = 0 Then
                        LblConvParameter.Text = "Mode:Trans, Angle:Obs"
                    ElseIf PublicVariable.Flg_Angle = 1 Then
                        LblConvParameter.Text = "Mode:Trans, Angle:Cal"
                    End If
                ElseIf PublicVariable.Flg_DetectionMode = 1 Then
                    If PublicVariable.Flg_Angle = 0 Then
                        LblConvParameter.Text = "Mode:Fluo, Angle:Obs"
                    ElseIf PublicVariable.Flg_Angle = 1 Then
                        LblConvParameter.Text = "Mode:Fluo, Angle:Cal"
                    End If
                End If
            End If

        Else
            LblConvParameter.Text = ""
        End If

        ' This hint follows the output format flag. A value outside 0 to 2 leaves the previous
        ' text in place.
        Select Case PublicVariable.Flg_SaveFileFormat 'The parameters of data convert tab
            Case 0 'PF format
                LblIdentifier.Text = "File name is Original file name_" & ControlChars.Quote & "Identifier " & ControlChars.Quote & ".qd"
            Case 1 'Rex format
                LblIdentifier.Text = "File name is Original file name_" & ControlChars.Quote & "Identifier " & ControlChars.Quote & ".ex3"
            Case 2 'mt file
                LblIdentifier.Text = "File name is Original file name_" & ControlChars.Quote & "Identifier " & ControlChars.Quote & ".mt"
        End Select
    End Sub
End Class

' Writes the interpolated spectrum to a text file in one of three formats, chosen by
' Flg_SaveFileFormat. The same file also builds the interpolation energy grid, saves smoothed text
' and closes the form. Each save path first proposes a file name derived from ReadFileName. It
' then shows the save dialog repeatedly until the user picks a name with the right extension or
' cancels, and only after that opens and writes the file. The written data comes from form-wide
' state filled elsewhere: IntDataPoints, IntEnergy, Int_Mt, Int_Angle, the PF_Header lines,
' Ex3_Header and SmoothFileText. ButMakeIntFile_Click enables the interpolation button only after
' its dialog returns OK, and AppMutex is closed on both exit paths.
Option Strict Off
Option Explicit On 
Imports System
Imports System.IO
Imports System.Math

Partial Public Class QConMain
    Inherits System.Windows.Forms.Form

#Region " イベントプロシージャ "

    ''' <summary>
    ''' The toolbar button and the menu item share this one save path. Flg_SaveFileFormat values 0,
    ''' 1 and 2 select .qd, .ex3 and .mt output; any other value falls through the Select, so no
    ''' dialog is shown and nothing is written.
    ''' </summary>
    Private Sub InterpolatedFileSaveStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InterpolatedFileSaveStripButton1.Click, InterpolatedFileSaveMenuItem.Click
        Dim i As Integer
        Dim cLen As Integer
        Dim StColNum As Integer
        Dim [cChar] As String
        Dim sBuff As String
        ' A blank or vanished remembered folder is replaced by BL_User_Path before it is used as
        ' the dialog's starting folder.
        If Cur_Path_Param = "" Then Cur_Path_Param = BL_User_Path
        If Directory.Exists(Cur_Path_Param) = False Then Cur_Path_Param = BL_User_Path
        Select Case Flg_SaveFileFormat
            Case 0 '*.qd Format
                ' The loop shows the dialog again after each extension warning. It is left only by
                ' Exit Do once a valid name is chosen, or by Exit Sub on cancel.
                Do
                    SaveFileDialog1.Filter = "PF Format(*.qd)|*.qd"
                    SaveFileDialog1.InitialDirectory = Cur_Path_Param
                    cLen = Len(ReadFileName)
                    ' ReadFileName is scanned from its last character backwards. Whichever comes
                    ' first, a directory separator or a dot, decides how the default name is
                    ' built. If neither is found, for example when ReadFileName is empty,
                    ' SaveFileName keeps whatever value it already had.
                    For StColNum = cLen To 1 Step -1
                        [cChar] = Mid$(ReadFileName, StColNum, 1)
                        ' A separator found before any dot means the file name has no extension,
                        ' so the suffix goes on the whole path, e.g. C:\data\run becomes
                        ' C:\data\run_intp.
                        If [cChar] = IO.Path.DirectorySeparatorChar Then
                            cLen = Len(ReadFileName)
                            ' The suffix is _s_intp only when Flg_RawData is 1 and the
                            ' smoothed-file menu item is enabled; Flg_RawData 0 always gives
                            ' _intp.
                            If Flg_RawData = 1 Then
                                'SmoothedFileSaveToolStripMenuItem.Enabledが真ならスムージングファイルの保存ルーチン
                                If SmoothedFileSaveToolStripMenuItem.Enabled = True Then
                                    SaveFileName = Mid$(ReadFileName, 1, cLen) & "_s_intp"
                                Else
                                    SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                End If
                            ElseIf Flg_RawData = 0 Then
                                SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                            End If
                            Exit For
                        ElseIf [cChar] = "." Then
                            ' For a known extension the name is cut just before the dot the scan
                            ' found. For example, C:\data\run.qd has its dot at position 12, so
                            ' cLen = 11 and the default becomes C:\data\run_intp.
                            If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(ReadFileName), 3) = ".qd" Then
                                cLen = StColNum - 1
                                If Flg_RawData = 1 Then
                                    'SmoothedFileSaveToolStripMenuItem.Enabledが真ならスムージングファイルの保存ルーチン
                                    If SmoothedFileSaveToolStripMenuItem.Enabled = True Then
                                        SaveFileName = Mid$(ReadFileName, 1, cLen) & "_s_intp"
                                    Else
                                        SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                    End If
                                    Exit For
                                ElseIf Flg_RawData = 0 Then
                                    SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                    Exit For
                                End If
                            ElseIf Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(ReadFileName), 4) = ".ex3" Then
                                cLen = StColNum - 1
                                If Flg_RawData = 1 Then
                                    'SmoothedFileSaveToolStripMenuItem.Enabledが真ならスムージングファイルの保存ルーチン
                                    If SmoothedFileSaveToolStripMenuItem.Enabled = True Then
                                        SaveFileName = Mid$(ReadFileName, 1, cLen) & "_s_intp"
                                    Else
                                        SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                    End If
                                    Exit For
                                ElseIf Flg_RawData = 0 Then
                                    SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                    Exit For
                                End If
                            ElseIf Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(ReadFileName), 3) = ".mt" Then
                                cLen = StColNum - 1
                                If Flg_RawData = 1 Then
                                    'SmoothedFileSaveToolStripMenuItem.Enabledが真ならスムージングファイルの保存ルーチン
                                    If SmoothedFileSaveToolStripMenuItem.Enabled = True Then
                                        SaveFileName = Mid$(ReadFileName, 1, cLen) & "_s_intp"
                                    Else
                                        SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                    End If
                                    Exit For
                                ElseIf Flg_RawData = 0 Then
                                    SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                    Exit For
                                End If
                            Else
                                ' For any other extension the dot is kept as text. Replace with a
                                ' start position returns only the part from StColNum onward, with
                                ' its dots turned into underscores, so C:\data\run.dat becomes
                                ' C:\data\run_dat before the suffix is added.
                                SaveFileName = Mid$(ReadFileName, 1, (StColNum - 1)) & Replace$(ReadFileName, ".", "_", StColNum, )
                                If Flg_RawData = 1 Then
                                    'SmoothedFileSaveToolStripMenuItem.Enabledが真ならスムージングファイルの保存ルーチン
                                    If SmoothedFileSaveToolStripMenuItem.Enabled = True Then
                                        SaveFileName = SaveFileName & "_s_intp"
                                    Else
                                        SaveFileName = SaveFileName & "_intp"
                                    End If
                                    Exit For
                                ElseIf Flg_RawData = 0 Then
                                    SaveFileName = SaveFileName & "_intp"
                                    Exit For
                                End If
                            End If
                        End If

                    Next
                    ' The derived name is only a default; the user may type any name in the
                    ' dialog.
                    SaveFileDialog1.FileName = SaveFileName
                    If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        SaveFileName = SaveFileDialog1.FileName
                        ' After trimming, the chosen name must end in .qd. Otherwise a warning is
                        ' shown and the loop shows the dialog again with a freshly derived
                        ' default.
                        If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(SaveFileName), 3) <> ".qd" Then
                            MessageBox.Show("file extension error", "File name error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Else
                            ' A name ending in ..qd passes the first check but is rejected here
                            ' with the same warning and another prompt.
                            If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(SaveFileName), 4) <> "..qd" Then
                                Exit Do
                            Else
                                MessageBox.Show("file extension error", "File name error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        End If
                    Else
                        ' Cancelling the dialog leaves without opening or writing any file.
                        Exit Sub
                    End If
                Loop
                ' FreeFile gives an unused file number, and OpenMode.Output creates the file or
                ' overwrites an existing one.
                i = FreeFile()
                FileOpen(i, SaveFileName, OpenMode.Output)
                ' The first four stored header lines are copied unchanged.
                For cLen = 0 To 3
                    PrintLine(i, PF_Header(cLen))
                Next
                ' Add header for initial angle
                PrintLine(i, LSet(PF_Header(4), 41) & "Initial angle=" & RSet(Format(Int_Angle(0), "##.00000"), 9) & " deg")
                If RButTrans.Checked = True Then
                    PrintLine(i, LSet(PF_Header(5), 11) & "Transmission( 2)" & Mid(PF_Header(5), 28, 22) & "Points=" & RSet(Microsoft.VisualBasic.Trim(IntDataPoints), 5))
                ElseIf RButFluo.Checked = True Then
                    PrintLine(i, LSet(PF_Header(5), 11) & "Fluorescence( 3)" & Mid(PF_Header(5), 28, 22) & "Points=" & RSet(Microsoft.VisualBasic.Trim(IntDataPoints), 5))
                Else
                    PrintLine(i, LSet(PF_Header(5), 49) & "Points=" & RSet(Microsoft.VisualBasic.Trim(IntDataPoints), 5))
                End If
                ' Only one block is declared, which matches the leading 1 on the block line
                ' written below.
                PrintLine(i, LSet(PF_Header(6), 49) & "Block =    1")
                PrintLine(i, PF_Header(7))
                PrintLine(i, PF_Header(8))
                ' The block line holds the start angle Int_Angle(0) and the end angle
                ' Int_Angle(IntDataPoints - 1), right-aligned in 15 and 10 characters. A fixed
                ' text field follows, then the point count right-aligned in 10.
                PrintLine(i, "     1" & RSet(Format(Int_Angle(0), "##.00000"), 15) & RSet(Format(Int_Angle(IntDataPoints - 1), "##.00000"), 10) & "          ***       1.00" & RSet(IntDataPoints, 10))
                ' The last four stored header lines, up to index PF_Header_Line - 1, close the
                ' header just before the data.
                For cLen = PF_Header_Line - 4 To PF_Header_Line - 1
                    PrintLine(i, PF_Header(cLen))
                Next
                ' Whatever text is in sBuff after CreatPfFormatData runs is written as the data
                ' body in a single PrintLine.
                CreatPfFormatData(1, sBuff)
                PrintLine(i, sBuff)
                ' FileClose with no argument closes every file opened with FileOpen, including
                ' number i.
                FileClose()
            Case 1 '*.ex3 Format
                ' The .ex3 branch builds the default name exactly as the .qd branch does; only the
                ' filter and the required extension differ.
                Do
                    SaveFileDialog1.Filter = "ex3 file(*.ex3)|*.ex3"
                    SaveFileDialog1.InitialDirectory = Cur_Path_Param
                    cLen = Len(ReadFileName)
                    For StColNum = cLen To 1 Step -1
                        [cChar] = Mid$(ReadFileName, StColNum, 1)
                        If [cChar] = IO.Path.DirectorySeparatorChar Then
                            cLen = Len(ReadFileName)
                            If Flg_RawData = 1 Then
                                'SmoothedFileSaveToolStripMenuItem.Enabledが真ならスムージングファイルの保存ルーチン
                                If SmoothedFileSaveToolStripMenuItem.Enabled = True Then
                                    SaveFileName = Mid$(ReadFileName, 1, cLen) & "_s_intp"
                                Else
                                    SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                End If
                            ElseIf Flg_RawData = 0 Then
                                SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                            End If
                            Exit For
                        ElseIf [cChar] = "." Then
                            If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(ReadFileName), 3) = ".qd" Then
                                cLen = StColNum - 1
                                If Flg_RawData = 1 Then
                                    'SmoothedFileSaveToolStripMenuItem.Enabledが真ならスムージングファイルの保存ルーチン
                                    If SmoothedFileSaveToolStripMenuItem.Enabled = True Then
                                        SaveFileName = Mid$(ReadFileName, 1, cLen) & "_s_intp"
                                    Else
                                        SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                    End If
                                    Exit For
                                ElseIf Flg_RawData = 0 Then
                                    SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                    Exit For
                                End If
                            ElseIf Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(ReadFileName), 4) = ".ex3" Then
                                cLen = StColNum - 1
                                If Flg_RawData = 1 Then
                                    'SmoothedFileSaveToolStripMenuItem.Enabledが真ならスムージングファイルの保存ルーチン
                                    If SmoothedFileSaveToolStripMenuItem.Enabled = True Then
                                        SaveFileName = Mid$(ReadFileName, 1, cLen) & "_s_intp"
                                    Else
                                        SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                    End If
                                    Exit For
                                ElseIf Flg_RawData = 0 Then
                                    SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                    Exit For
                                End If
                            ElseIf Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(ReadFileName), 3) = ".mt" Then
                                cLen = StColNum - 1
                                If Flg_RawData = 1 Then
                                    'SmoothedFileSaveToolStripMenuItem.Enabledが真ならスムージングファイルの保存ルーチン
                                    If SmoothedFileSaveToolStripMenuItem.Enabled = True Then
                                        SaveFileName = Mid$(ReadFileName, 1, cLen) & "_s_intp"
                                    Else
                                        SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                    End If
                                    Exit For
                                ElseIf Flg_RawData = 0 Then
                                    SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                    Exit For
                                End If
                            Else
                                SaveFileName = Mid$(ReadFileName, 1, (StColNum - 1)) & Replace$(ReadFileName, ".", "_", StColNum, )
                                If Flg_RawData = 1 Then
                                    'SmoothedFileSaveToolStripMenuItem.Enabledが真ならスムージングファイルの保存ルーチン
                                    If SmoothedFileSaveToolStripMenuItem.Enabled = True Then
                                        SaveFileName = SaveFileName & "_s_intp"
                                    Else
                                        SaveFileName = SaveFileName & "_intp"
                                    End If
                                    Exit For
                                ElseIf Flg_RawData = 0 Then
                                    SaveFileName = SaveFileName & "_intp"
                                    Exit For
                                End If
                            End If
                        End If

                    Next
                    ' The dialog starts on the derived name, which the user may change.
                    SaveFileDialog1.FileName = SaveFileName
                    If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        SaveFileName = SaveFileDialog1.FileName
                        ' The name must end in .ex3 and must not end in ..ex3; either failure
                        ' shows a warning and prompts again.
                        If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(SaveFileName), 4) <> ".ex3" Then
                            MessageBox.Show("file extension error", "File name error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Else
                            If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(SaveFileName), 5) <> "..ex3" Then
                                Exit Do
                            Else
                                MessageBox.Show("file extension error", "File name error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        End If
                    Else
                        ' Cancelling the dialog leaves without writing.
                        Exit Sub
                    End If
                Loop
                ' When Flg_FileFormat is 0, the header is rebuilt from the trimmed CBAbsAtom and
                ' CBEdge texts and followed by an explicit [EX_BEGIN] line. Otherwise the stored
                ' Ex3_Header is written as is, and no [EX_BEGIN] is added here.
                If Flg_FileFormat = 0 Then
                    Call CreatEx3Header(Microsoft.VisualBasic.Trim(CBAbsAtom.Text), Microsoft.VisualBasic.Trim(CBEdge.Text))
                    sBuff = Ex3_Header
                    i = FreeFile()
                    FileOpen(i, SaveFileName, OpenMode.Output)
                    ' Print writes the header with no line end, and the PrintLine(i) that follows
                    ' ends that line.
                    Print(i, sBuff)
                    PrintLine(i)
                    PrintLine(i, "[EX_BEGIN]")
                Else
                    ' The stored Ex3_Header text is written without being rebuilt.
                    sBuff = Ex3_Header
                    i = FreeFile()
                    FileOpen(i, SaveFileName, OpenMode.Output)
                    Print(i, sBuff)
                    PrintLine(i)
                End If
                ' Each interpolated point gets one row: the energy with eight decimals, then
                ' TAB(17) to column 17, then the Int_Mt value. With IntDataPoints = 0 no rows are
                ' written, but the blank line and [EX_END] still are.
                For cLen = 0 To IntDataPoints - 1
                    PrintLine(i, Format(IntEnergy(cLen), "######.00000000"), TAB(17), Format(Int_Mt(cLen), "0.00000000"))
                Next
                ' A blank line and the closing [EX_END] marker are written in both header cases.
                PrintLine(i)
                PrintLine(i, "[EX_END]")
                FileClose()
            Case 2 'mut file
                ' The .mt branch uses the same name building and prompt loop, with the .mt filter.
                Do
                    SaveFileDialog1.Filter = "mt file(*.mt)|*.mt"
                    SaveFileDialog1.InitialDirectory = Cur_Path_Param
                    cLen = Len(ReadFileName)
                    For StColNum = cLen To 1 Step -1
                        [cChar] = Mid$(ReadFileName, StColNum, 1)
                        If [cChar] = IO.Path.DirectorySeparatorChar Then
                            cLen = Len(ReadFileName)
                            If Flg_RawData = 1 Then
                                'SmoothedFileSaveToolStripMenuItem.Enabledが真ならスムージングファイルの保存ルーチン
                                If SmoothedFileSaveToolStripMenuItem.Enabled = True Then
                                    SaveFileName = Mid$(ReadFileName, 1, cLen) & "_s_intp"
                                Else
                                    SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                End If
                            ElseIf Flg_RawData = 0 Then
                                SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                            End If
                            Exit For
                        ElseIf [cChar] = "." Then
                            If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(ReadFileName), 3) = ".qd" Then
                                cLen = StColNum - 1
                                If Flg_RawData = 1 Then
                                    'SmoothedFileSaveToolStripMenuItem.Enabledが真ならスムージングファイルの保存ルーチン
                                    If SmoothedFileSaveToolStripMenuItem.Enabled = True Then
                                        SaveFileName = Mid$(ReadFileName, 1, cLen) & "_s_intp"
                                    Else
                                        SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                    End If
                                    Exit For
                                ElseIf Flg_RawData = 0 Then
                                    SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                    Exit For
                                End If
                            ElseIf Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(ReadFileName), 4) = ".ex3" Then
                                cLen = StColNum - 1
                                If Flg_RawData = 1 Then
                                    'SmoothedFileSaveToolStripMenuItem.Enabledが真ならスムージングファイルの保存ルーチン
                                    If SmoothedFileSaveToolStripMenuItem.Enabled = True Then
                                        SaveFileName = Mid$(ReadFileName, 1, cLen) & "_s_intp"
                                    Else
                                        SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                    End If
                                    Exit For
                                ElseIf Flg_RawData = 0 Then
                                    SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                    Exit For
                                End If
                            ElseIf Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(ReadFileName), 3) = ".mt" Then
                                cLen = StColNum - 1
                                If Flg_RawData = 1 Then
                                    'SmoothedFileSaveToolStripMenuItem.Enabledが真ならスムージングファイルの保存ルーチン
                                    If SmoothedFileSaveToolStripMenuItem.Enabled = True Then
                                        SaveFileName = Mid$(ReadFileName, 1, cLen) & "_s_intp"
                                    Else
                                        SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                    End If
                                    Exit For
                                ElseIf Flg_RawData = 0 Then
                                    SaveFileName = Mid$(ReadFileName, 1, cLen) & "_intp"
                                    Exit For
                                End If
                            Else
                                SaveFileName = Mid$(ReadFileName, 1, (StColNum - 1)) & Replace$(ReadFileName, ".", "_", StColNum, )
                                If Flg_RawData = 1 Then
                                    'SmoothedFileSaveToolStripMenuItem.Enabledが真ならスムージングファイルの保存ルーチン
                                    If SmoothedFileSaveToolStripMenuItem.Enabled = True Then
                                        SaveFileName = SaveFileName & "_s_intp"
                                    Else
                                        SaveFileName = SaveFileName & "_intp"
                                    End If
                                    Exit For
                                ElseIf Flg_RawData = 0 Then
                                    SaveFileName = SaveFileName & "_intp"
                                    Exit For
                                End If
                            End If
                        End If

                    Next
                    SaveFileDialog1.FileName = SaveFileName
                    If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        SaveFileName = SaveFileDialog1.FileName
                        ' The name must end in .mt and not in ..mt; otherwise a warning is shown
                        ' and the dialog appears again.
                        If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(SaveFileName), 3) <> ".mt" Then
                            MessageBox.Show("file extension error", "File name error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Else
                            If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(SaveFileName), 4) <> "..mt" Then
                                Exit Do
                            Else
                                MessageBox.Show("file extension error", "File name error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        End If
                    Else
                        ' Cancelling the dialog leaves without writing.
                        Exit Sub
                    End If
                Loop
                ' The .mt file holds data rows only, in the same two-column layout as the .ex3
                ' body, with no header lines or markers.
                i = FreeFile()
                FileOpen(i, SaveFileName, OpenMode.Output)
                For cLen = 0 To IntDataPoints - 1
                    PrintLine(i, Format(IntEnergy(cLen), "######.00000000"), TAB(17), Format(Int_Mt(cLen), "0.00000000"))
                Next
                ' Closes every file opened with FileOpen.
                FileClose()
        End Select
    End Sub

    '補間点を作成する
    Private Sub ButMakeIntFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButMakeIntFile.Click
        ' The dialog's own code sets whatever grid it defines. This handler reads IntDataPoints
        ' and IntEnergy only after OK.
        Dim myDg As New SetIntEnergy
        Dim Ret As DialogResult
        Dim cLen As Integer
        Dim MemoText As String
        Ret = myDg.ShowDialog()
        If Ret = Windows.Forms.DialogResult.OK Then
            ' The memo starts with the point count, which Trim turns into text, then lists one
            ' energy per line with eight decimals.
            MemoText = Microsoft.VisualBasic.Trim(IntDataPoints) & " points" & vbCrLf
            For cLen = 0 To IntDataPoints - 1
                MemoText = MemoText & Format(IntEnergy(cLen), "######.00000000") & vbCrLf
            Next
            TBIntmemo.Text = MemoText
            ' Interpolation is enabled only after a grid has been confirmed. A cancel leaves the
            ' button as it was.
            ButInterpolation.Enabled = True

        End If
        ' A form shown with ShowDialog is hidden rather than disposed when it closes, so it is
        ' disposed here whatever result came back.
        myDg.Dispose()
    End Sub

    Private Sub 終了XToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了XToolStripMenuItem.Click
        ' AppMutex is released before the form closes. QConMain_Closed closes it again, which also
        ' covers closing the window by other means.
        AppMutex.Close()
        Me.Close()
    End Sub

    ''' <summary>
    ''' This runs on every close path, so AppMutex is released even when the exit menu item is not
    ''' used.
    ''' </summary>
    Private Sub QConMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        AppMutex.Close()
        Me.Dispose()
    End Sub

    '平滑化ファイルの名前をつけて保存する
    Private Sub ButSaveSmData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButSaveSmData.Click
        ' The current SmoothFileText is saved under a user-chosen name. Unlike the interpolated
        ' save, no default name is built, no extension is checked and there is no prompt loop.
        Dim TmpFileName As String
        Dim FileNum As Integer
        ' The same folder fallback as in the interpolated save applies.
        If Cur_Path_Param = "" Then Cur_Path_Param = BL_User_Path
        If Directory.Exists(Cur_Path_Param) = False Then Cur_Path_Param = BL_User_Path
        SaveFileDialog1.Filter = "smoothing file(*.sm)|*.sm"
        SaveFileDialog1.InitialDirectory = Cur_Path_Param
        ' Nothing is written if the dialog is cancelled.
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            TmpFileName = SaveFileDialog1.FileName
            FileNum = FreeFile()
            FileOpen(FileNum, TmpFileName, OpenMode.Output)
            ' Print writes SmoothFileText exactly as held, adding no line end.
            Print(FileNum, SmoothFileText)
            ' Closes every file opened with FileOpen, including FileNum.
            FileClose()
        End If

    End Sub
#End Region

End Class

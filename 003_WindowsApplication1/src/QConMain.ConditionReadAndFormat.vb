' Loads a saved smoothing-condition file into the form's smoothing controls and handles the three
' radio buttons that pick the output file format. The read handler walks the file line by line in
' a fixed order: a header, a block count, then up to four blocks, each holding start, end, method,
' points and step. FindColon supplies the split point for every "label : value" line. The format
' handlers share two form-level flags. Flg_FileFormat decides which branch runs, and
' Flg_SaveFileFormat records the chosen output as 0, 1 or 2, while the handlers toggle the atom
' and edge boxes and the converted-file save commands.
Imports System.IO

Partial Public Class QConMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lets the user pick a .sm file and fills the smoothing controls from it, relying only on the
    ''' order of non-blank lines, never on their labels. After the header check it reads the block
    ''' count, then fills block 1, 2, 3 and 4 in turn, stopping as soon as the count is reached.
    ''' Controls already filled keep their new values when a later line fails, so a bad file can
    ''' leave the form partly loaded.
    ''' </summary>
    Private Sub ButReadSmData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButReadSmData.Click
        Dim FName As String, FileNum As Integer, InLine As String, ColonS As Integer
        Dim InstrArry(0 To 16) As String
        ' Falls back to BL_User_Path when no folder has been remembered yet or the remembered one
        ' has since disappeared, so the dialog always opens on an existing folder.
        If Cur_Path_Param = "" Then Cur_Path_Param = BL_User_Path
        If Not Directory.Exists(Cur_Path_Param) Then Cur_Path_Param = BL_User_Path
        OpenFileDialog1.Filter = "smoothing file(*.sm)|*.sm"
        OpenFileDialog1.InitialDirectory = Cur_Path_Param
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FName = OpenFileDialog1.FileName
            ' Repaints the form so the area left by the closed dialog is redrawn before the file
            ' is read.
            Refresh()

            ' Reading past the end of the file, a non-numeric block count, or an index the combo
            ' box cannot take all throw here and land in the Catch. Every Exit Sub inside the Try
            ' still runs the Finally.
            Try
                FileNum = FreeFile()
                FileOpen(FileNum, FName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                ' Each Do/Loop reads until it gets a line that is not empty or whitespace, so
                ' blank lines anywhere in the file are ignored. A file with no such line left
                ' throws at end of file.
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                If Not Trim(InLine) = "[A Smoothing Condition]" Then
                    MessageBox.Show("wrong file format", "read file error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ' The block count is the text after the last colon, shifted to a zero-based index.
                ' For example, "Blocks : 3" gives colon position 8, value "3" and SelectedIndex 2.
                ' A count of 0 gives SelectedIndex -1, so none of the early exits match, all four
                ' blocks are read and the final warning appears.
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                CBSmoothBlock.SelectedIndex = CInt(InstrArry(0)) - 1
                ' The two non-blank lines before each block's start line are read and thrown away.
                ' Their content is never checked, but there must be exactly two of them.
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ' Start and end values are copied as text with no numeric check. Any conversion
                ' happens wherever these boxes are read later.
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                TBSmoothSt1.Text = InstrArry(0)
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                TBSmoothEd1.Text = InstrArry(0)
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                ' The method text must match one of the three labels exactly, including case. The
                ' radio button is set before the check, so an unknown label sets no button and
                ' aborts the whole read.
                If InstrArry(0) = "Average" Then RButAverage1.Checked = True
                If InstrArry(0) = "S-G" Then RButSG1.Checked = True
                If InstrArry(0) = "Do not Smooth" Then RButNoSmooth1.Checked = True
                If (InstrArry(0) <> "Average" And InstrArry(0) <> "S-G" And InstrArry(0) <> "Do not Smooth") Then
                    MessageBox.Show("wrong file format", "read file error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                ' Points and step go into the combo boxes' Text rather than SelectedIndex, so a
                ' value missing from their lists is still accepted.
                CBSmoothPoints1.Text = InstrArry(0)
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                CBSmoothstep1.Text = InstrArry(0)

                ' The block count selects how many blocks are read. Index 0 means one block, so
                ' reading stops here and later lines in the file are ignored.
                If CBSmoothBlock.SelectedIndex = 0 Then Exit Sub

                ' Block 2 follows the same seven-line layout as block 1 and ends with the same
                ' exit test at index 1.
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                TBSmoothSt2.Text = InstrArry(0)
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                TBSmoothEd2.Text = InstrArry(0)
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                If InstrArry(0) = "Average" Then RButAverage2.Checked = True
                If InstrArry(0) = "S-G" Then RButSG2.Checked = True
                If InstrArry(0) = "Do not Smooth" Then RButNoSmooth2.Checked = True
                If (InstrArry(0) <> "Average" And InstrArry(0) <> "S-G" And InstrArry(0) <> "Do not Smooth") Then
                    MessageBox.Show("wrong file format", "read file error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                CBSmoothPoints2.Text = InstrArry(0)
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                CBSmoothstep2.Text = InstrArry(0)

                If CBSmoothBlock.SelectedIndex = 1 Then Exit Sub

                ' Block 3 repeats the same layout and stops at index 2.
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                TBSmoothSt3.Text = InstrArry(0)
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                TBSmoothEd3.Text = InstrArry(0)
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                If InstrArry(0) = "Average" Then RButAverage3.Checked = True
                If InstrArry(0) = "S-G" Then RButSG3.Checked = True
                If InstrArry(0) = "Do not Smooth" Then RButNoSmooth3.Checked = True
                If (InstrArry(0) <> "Average" And InstrArry(0) <> "S-G" And InstrArry(0) <> "Do not Smooth") Then
                    MessageBox.Show("wrong file format", "read file error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                CBSmoothPoints3.Text = InstrArry(0)
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                CBSmoothstep3.Text = InstrArry(0)

                If CBSmoothBlock.SelectedIndex = 2 Then Exit Sub

                ' Block 4 is the last block the form can hold, and its exit test uses index 3.
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                TBSmoothSt4.Text = InstrArry(0)
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                TBSmoothEd4.Text = InstrArry(0)
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                If InstrArry(0) = "Average" Then RButAverage4.Checked = True
                If InstrArry(0) = "S-G" Then RButSG4.Checked = True
                If InstrArry(0) = "Do not Smooth" Then RButNoSmooth4.Checked = True
                If (InstrArry(0) <> "Average" And InstrArry(0) <> "S-G" And InstrArry(0) <> "Do not Smooth") Then
                    MessageBox.Show("wrong file format", "read file error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                CBSmoothPoints4.Text = InstrArry(0)
                Do
                    InLine = LineInput(FileNum)
                Loop While Len(Trim(InLine)) = 0
                ColonS = FindColon(InLine)
                InstrArry(0) = Trim(Mid(InLine, ColonS + 1, Len(Trim(InLine))))
                CBSmoothstep4.Text = InstrArry(0)

                ' Only a count outside 1 to 4 gets here, after all four blocks have already been
                ' filled, so the warning only flags a mismatch and does not undo the reads.
                If CBSmoothBlock.SelectedIndex = 3 Then Exit Sub
                MessageBox.Show("Check Smoothing Blocks", "read file error", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Catch ex As Exception
                ' Every exception gets the same generic message, so the actual cause is not shown.
                MessageBox.Show("Read File Error", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                ' FileClose with no argument closes every file opened through FileOpen. This
                ' includes the one opened above, on normal, Exit Sub and exception paths alike.
                FileClose()
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Returns the 1-based position of the last colon, because the loop keeps overwriting the
    ''' result, or 0 when there is none. For example, "a:b:c" gives 4. When the result is 0, the
    ''' caller's Mid starts at position 1 and takes the whole line as the value.
    ''' </summary>
    Private Function FindColon(ByVal instr As String) As Integer
        Dim i As Integer
        FindColon = 0
        For i = 1 To Len(instr)
            If Mid(instr, i, 1) = ":" Then FindColon = i
        Next i
    End Function

    ''' <summary>
    ''' Acts only when Flg_FileFormat is 0. CheckedChanged fires both when the button is checked and
    ''' when it is unchecked. Checking it disables the atom and edge boxes and the save commands and
    ''' sets the save format to 0. Unchecking it re-enables only the save commands and leaves the
    ''' atom and edge boxes to the other handlers.
    ''' </summary>
    Private Sub RButSelectPFFormat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RButSelectPFFormat.CheckedChanged
        If (Not Flg_FileFormat = 0) Then Exit Sub
        If RButSelectPFFormat.Checked Then
            CBAbsAtom.Enabled = False
            CBEdge.Enabled = False
            ConvertedFileSaveSToolStripMenuItem.Enabled = False
            ConvertedFileSaveSToolStripButton.Enabled = False
            EtoAConstanthcToolStripMenuItem.Enabled = False
            Flg_SaveFileFormat = 0
        Else
            ConvertedFileSaveSToolStripMenuItem.Enabled = True
            ConvertedFileSaveSToolStripButton.Enabled = True
            EtoAConstanthcToolStripMenuItem.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' With Flg_FileFormat 0, checking enables the atom and edge boxes and sets the save format to
    ''' 1, and unchecking disables those boxes again. With Flg_FileFormat 1, the save commands are
    ''' disabled whether the button is being checked or unchecked. The save format becomes 1 only on
    ''' check.
    ''' </summary>
    Private Sub RButSelectRexFormat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RButSelectRexFormat.CheckedChanged
        If Flg_FileFormat = 0 Then
            If RButSelectRexFormat.Checked Then
                CBAbsAtom.Enabled = True
                CBEdge.Enabled = True
                Flg_SaveFileFormat = 1
            Else
                CBAbsAtom.Enabled = False
                CBEdge.Enabled = False
            End If
        ElseIf Flg_FileFormat = 1 Then
            If RButSelectRexFormat.Checked Then Flg_SaveFileFormat = 1
            ConvertedFileSaveSToolStripMenuItem.Enabled = False
            ConvertedFileSaveSToolStripButton.Enabled = False
            EtoAConstanthcToolStripMenuItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Responds only when the button becomes checked, and always records save format 2. With
    ''' Flg_FileFormat 0, it disables the atom and edge boxes. With Flg_FileFormat 1, it enables the
    ''' converted-file save commands.
    ''' </summary>
    Private Sub RButSelectMtFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RButSelectMtFile.CheckedChanged
        If (Flg_FileFormat = 0) Then
            If RButSelectMtFile.Checked Then
                CBAbsAtom.Enabled = False
                CBEdge.Enabled = False
                Flg_SaveFileFormat = 2
            End If
        ElseIf Flg_FileFormat = 1 Then
            If RButSelectMtFile.Checked Then
                ConvertedFileSaveSToolStripMenuItem.Enabled = True
                ConvertedFileSaveSToolStripButton.Enabled = True
                EtoAConstanthcToolStripMenuItem.Enabled = True
                Flg_SaveFileFormat = 2
            End If
        ElseIf Flg_SaveFileFormat = 2 Then
            If RButSelectMtFile.Checked Then
                ConvertedFileSaveSToolStripMenuItem.Enabled = False
                ConvertedFileSaveSToolStripButton.Enabled = False
                EtoAConstanthcToolStripMenuItem.Enabled = False
                Flg_SaveFileFormat = 2
            End If
        End If
    End Sub
End Class

' Builds the smoothing-condition text from up to four blocks of form controls, and writes
' converted energy/mt data to ex3 or mt files. WriteSmoothCondition reads the block count from
' CBSmoothBlock and emits one section per active block. The TextChanged handlers copy each block's
' end energy into the next block's start and back again, so adjacent active blocks share a
' boundary. Editing a boundary, point count, step or group box disables ButSaveSmData. The save
' handler checks the read format, proposes a file name derived from ReadFileName, and loops on the
' dialog until the extension is valid. For ex3 it fills the shared Ex3_Header through
' CreatEx3Header before writing the data lines.
Imports System
Imports Microsoft.VisualBasic
Imports System.IO
Partial Public Class QConMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the condition text. It opens with a title and a blank line, then the block count and
    ''' a separator line. Each active block follows, closed by its own separator, and the text ends
    ''' with a blank line and "[End]" with no trailing line break. The return type is not declared,
    ''' so the String comes back typed as Object.
    ''' </summary>
    Private Function WriteSmoothCondition()
        ' CBSmoothBlock is zero-based, so index 0 means one block and index 3 means four. With no
        ' selection the index is -1, giving 0 here.
        Dim i_Block As Integer = CBSmoothBlock.SelectedIndex + 1
        Dim s_SmoothCondition As String = "[A Smoothing Condition]" & vbCrLf & vbCrLf
        ' Trim on an Integer yields its string form, so index 2 writes "Number of Blocks : 3".
        s_SmoothCondition += "Number of Blocks : " & Trim(i_Block) & vbCrLf

        s_SmoothCondition += "////////////////////////////////////" & vbCrLf
        ' The cases are cumulative: case n repeats the block 1 to n-1 text verbatim and then adds
        ' block n. A change to one block's layout must be made in every case that contains it. A
        ' value outside 1 to 4 (for example 0) matches no case, leaving only the header, the first
        ' separator and "[End]".
        Select Case i_Block
            Case 1
                s_SmoothCondition += "Block 1" & vbCrLf
                s_SmoothCondition += "Start Energy1 [eV] : " & Trim(TBSmoothSt1.Text) & vbCrLf
                s_SmoothCondition += "End Energy1 [eV]   : " & Trim(TBSmoothEd1.Text) & vbCrLf
                ' The three radio buttons are tested in order. If none is checked, the method line
                ' is omitted and that block comes out one line shorter than the others.
                If RButSG1.Checked = True Then
                    s_SmoothCondition += "Smoothing method1  : S-G" & vbCrLf
                ElseIf RButAverage1.Checked = True Then
                    s_SmoothCondition += "Smoothing method1  : Average" & vbCrLf
                ElseIf RButNoSmooth1.Checked = True Then
                    s_SmoothCondition += "Smoothing method1  : Do not Smooth" & vbCrLf
                End If
                ' The combo boxes' Text is written as shown, trimmed but not validated. An empty
                ' box gives an empty value after the label.
                s_SmoothCondition += "SmoothingPoints1   : " & Trim(CBSmoothPoints1.Text) & vbCrLf
                s_SmoothCondition += "Smoothingstep1     : " & Trim(CBSmoothstep1.Text) & vbCrLf

                s_SmoothCondition += "////////////////////////////////////" & vbCrLf
            Case 2
                s_SmoothCondition += "Block 1" & vbCrLf
                s_SmoothCondition += "Start Energy1 [eV] : " & Trim(TBSmoothSt1.Text) & vbCrLf
                s_SmoothCondition += "End Energy1 [eV]   : " & Trim(TBSmoothEd1.Text) & vbCrLf
                If RButSG1.Checked = True Then
                    s_SmoothCondition += "Smoothing method1  : S-G" & vbCrLf
                ElseIf RButAverage1.Checked = True Then
                    s_SmoothCondition += "Smoothing method1  : Average" & vbCrLf
                ElseIf RButNoSmooth1.Checked = True Then
                    s_SmoothCondition += "Smoothing method1  : Do not Smooth" & vbCrLf
                End If
                s_SmoothCondition += "SmoothingPoints1   : " & Trim(CBSmoothPoints1.Text) & vbCrLf
                s_SmoothCondition += "Smoothingstep1     : " & Trim(CBSmoothstep1.Text) & vbCrLf

                s_SmoothCondition += "////////////////////////////////////" & vbCrLf
                s_SmoothCondition += "Block 2" & vbCrLf
                s_SmoothCondition += "Start Energy2 [eV] : " & Trim(TBSmoothSt2.Text) & vbCrLf
                s_SmoothCondition += "End Energy2 [eV]   : " & Trim(TBSmoothEd2.Text) & vbCrLf
                If RButSG2.Checked = True Then
                    s_SmoothCondition += "Smoothing method2  : S-G" & vbCrLf
                ElseIf RButAverage2.Checked = True Then
                    s_SmoothCondition += "Smoothing method2  : Average" & vbCrLf
                ElseIf RButNoSmooth2.Checked = True Then
                    s_SmoothCondition += "Smoothing method2  : Do not Smooth" & vbCrLf
                End If
                s_SmoothCondition += "SmoothingPoints2   : " & Trim(CBSmoothPoints2.Text) & vbCrLf
                s_SmoothCondition += "Smoothingstep2     : " & Trim(CBSmoothstep2.Text) & vbCrLf

                s_SmoothCondition += "////////////////////////////////////" & vbCrLf
            Case 3
                s_SmoothCondition += "Block 1" & vbCrLf
                s_SmoothCondition += "Start Energy1 [eV] : " & Trim(TBSmoothSt1.Text) & vbCrLf
                s_SmoothCondition += "End Energy1 [eV]   : " & Trim(TBSmoothEd1.Text) & vbCrLf
                If RButSG1.Checked = True Then
                    s_SmoothCondition += "Smoothing method1  : S-G" & vbCrLf
                ElseIf RButAverage1.Checked = True Then
                    s_SmoothCondition += "Smoothing method1  : Average" & vbCrLf
                ElseIf RButNoSmooth1.Checked = True Then
                    s_SmoothCondition += "Smoothing method1  : Do not Smooth" & vbCrLf
                End If
                s_SmoothCondition += "SmoothingPoints1   : " & Trim(CBSmoothPoints1.Text) & vbCrLf
                s_SmoothCondition += "Smoothingstep1     : " & Trim(CBSmoothstep1.Text) & vbCrLf

                s_SmoothCondition += "////////////////////////////////////" & vbCrLf
                s_SmoothCondition += "Block 2" & vbCrLf
                s_SmoothCondition += "Start Energy2 [eV] : " & Trim(TBSmoothSt2.Text) & vbCrLf
                s_SmoothCondition += "End Energy2 [eV]   : " & Trim(TBSmoothEd2.Text) & vbCrLf
                If RButSG2.Checked = True Then
                    s_SmoothCondition += "Smoothing method2  : S-G" & vbCrLf
                ElseIf RButAverage2.Checked = True Then
                    s_SmoothCondition += "Smoothing method2  : Average" & vbCrLf
                ElseIf RButNoSmooth2.Checked = True Then
                    s_SmoothCondition += "Smoothing method2  : Do not Smooth" & vbCrLf
                End If
                s_SmoothCondition += "SmoothingPoints2   : " & Trim(CBSmoothPoints2.Text) & vbCrLf
                s_SmoothCondition += "Smoothingstep2     : " & Trim(CBSmoothstep2.Text) & vbCrLf

                s_SmoothCondition += "////////////////////////////////////" & vbCrLf
                s_SmoothCondition += "Block 3" & vbCrLf
                s_SmoothCondition += "Start Energy3 [eV] : " & Trim(TBSmoothSt3.Text) & vbCrLf
                s_SmoothCondition += "End Energy3 [eV]   : " & Trim(TBSmoothEd3.Text) & vbCrLf
                If RButSG3.Checked = True Then
                    s_SmoothCondition += "Smoothing method3  : S-G" & vbCrLf
                ElseIf RButAverage3.Checked = True Then
                    s_SmoothCondition += "Smoothing method3  : Average" & vbCrLf
                ElseIf RButNoSmooth3.Checked = True Then
                    s_SmoothCondition += "Smoothing method3  : Do not Smooth" & vbCrLf
                End If
                s_SmoothCondition += "SmoothingPoints3   : " & Trim(CBSmoothPoints3.Text) & vbCrLf
                s_SmoothCondition += "Smoothingstep3     : " & Trim(CBSmoothstep3.Text) & vbCrLf

                s_SmoothCondition += "////////////////////////////////////" & vbCrLf
            Case 4
                s_SmoothCondition += "Block 1" & vbCrLf
                s_SmoothCondition += "Start Energy1 [eV] : " & Trim(TBSmoothSt1.Text) & vbCrLf
                s_SmoothCondition += "End Energy1 [eV]   : " & Trim(TBSmoothEd1.Text) & vbCrLf
                If RButSG1.Checked = True Then
                    s_SmoothCondition += "Smoothing method1  : S-G" & vbCrLf
                ElseIf RButAverage1.Checked = True Then
                    s_SmoothCondition += "Smoothing method1  : Average" & vbCrLf
                ElseIf RButNoSmooth1.Checked = True Then
                    s_SmoothCondition += "Smoothing method1  : Do not Smooth" & vbCrLf
                End If
                s_SmoothCondition += "SmoothingPoints1   : " & Trim(CBSmoothPoints1.Text) & vbCrLf
                s_SmoothCondition += "Smoothingstep1     : " & Trim(CBSmoothstep1.Text) & vbCrLf

                s_SmoothCondition += "////////////////////////////////////" & vbCrLf
                s_SmoothCondition += "Block 2" & vbCrLf
                s_SmoothCondition += "Start Energy2 [eV] : " & Trim(TBSmoothSt2.Text) & vbCrLf
                s_SmoothCondition += "End Energy2 [eV]   : " & Trim(TBSmoothEd2.Text) & vbCrLf
                If RButSG2.Checked = True Then
                    s_SmoothCondition += "Smoothing method2  : S-G" & vbCrLf
                ElseIf RButAverage2.Checked = True Then
                    s_SmoothCondition += "Smoothing method2  : Average" & vbCrLf
                ElseIf RButNoSmooth2.Checked = True Then
                    s_SmoothCondition += "Smoothing method2  : Do not Smooth" & vbCrLf
                End If
                s_SmoothCondition += "SmoothingPoints2   : " & Trim(CBSmoothPoints2.Text) & vbCrLf
                s_SmoothCondition += "Smoothingstep2     : " & Trim(CBSmoothstep2.Text) & vbCrLf

                s_SmoothCondition += "////////////////////////////////////" & vbCrLf
                s_SmoothCondition += "Block 3" & vbCrLf
                s_SmoothCondition += "Start Energy3 [eV] : " & Trim(TBSmoothSt3.Text) & vbCrLf
                s_SmoothCondition += "End Energy3 [eV]   : " & Trim(TBSmoothEd3.Text) & vbCrLf
                If RButSG3.Checked = True Then
                    s_SmoothCondition += "Smoothing method3  : S-G" & vbCrLf
                ElseIf RButAverage3.Checked = True Then
                    s_SmoothCondition += "Smoothing method3  : Average" & vbCrLf
                ElseIf RButNoSmooth3.Checked = True Then
                    s_SmoothCondition += "Smoothing method3  : Do not Smooth" & vbCrLf
                End If
                s_SmoothCondition += "SmoothingPoints3   : " & Trim(CBSmoothPoints3.Text) & vbCrLf
                s_SmoothCondition += "Smoothingstep3     : " & Trim(CBSmoothstep3.Text) & vbCrLf

                s_SmoothCondition += "////////////////////////////////////" & vbCrLf
                s_SmoothCondition += "Block 4" & vbCrLf
                s_SmoothCondition += "Start Energy4 [eV] : " & Trim(TBSmoothSt4.Text) & vbCrLf
                s_SmoothCondition += "End Energy4 [eV]   : " & Trim(TBSmoothEd4.Text) & vbCrLf
                If RButSG4.Checked = True Then
                    s_SmoothCondition += "Smoothing method4  : S-G" & vbCrLf
                ElseIf RButAverage4.Checked = True Then
                    s_SmoothCondition += "Smoothing method4  : Average" & vbCrLf
                ElseIf RButNoSmooth4.Checked = True Then
                    s_SmoothCondition += "Smoothing method4  : Do not Smooth" & vbCrLf
                End If
                s_SmoothCondition += "SmoothingPoints4   : " & Trim(CBSmoothPoints4.Text) & vbCrLf
                s_SmoothCondition += "Smoothingstep4     : " & Trim(CBSmoothstep4.Text) & vbCrLf

                s_SmoothCondition += "////////////////////////////////////" & vbCrLf

        End Select

        ' The leading vbCrLf leaves a blank line between the last separator and "[End]", since
        ' every separator already ends with a line break.
        s_SmoothCondition += vbCrLf & "[End]"

        Return s_SmoothCondition
    End Function

    ''' <summary>
    ''' With more than one block (any index other than 0, including -1 for no selection), block 1's
    ''' end energy is copied into block 2's start. Setting TBSmoothSt2 raises its own handler, which
    ''' writes the same text back here, keeping the pair mirrored.
    ''' </summary>
    Private Sub TBSmoothEd1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBSmoothEd1.TextChanged
        If CBSmoothBlock.SelectedIndex <> 0 Then
            TBSmoothSt2.Text = TBSmoothEd1.Text
        End If
        ' Any edit to the smoothing settings disables the smoothed-data save button. The settings
        ' that produced the current smoothed data can then no longer be saved with mismatched
        ' values until the button is enabled again.
        ButSaveSmData.Enabled = False
    End Sub

    ''' <summary>
    ''' This is the reverse mirror of the block 1/2 boundary: editing block 2's start moves block
    ''' 1's end with it.
    ''' </summary>
    Private Sub TBSmoothSt2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBSmoothSt2.TextChanged
        If CBSmoothBlock.SelectedIndex <> 0 Then
            TBSmoothEd1.Text = TBSmoothSt2.Text
        End If
        ButSaveSmData.Enabled = False
    End Sub
    Private Sub TBSmoothEd2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBSmoothEd2.TextChanged
        ' The two tests together mean three or more blocks (index 2 or 3), or no selection. Only
        ' then do blocks 2 and 3 both exist, so the boundary is shared. And evaluates both sides,
        ' which is harmless here.
        If CBSmoothBlock.SelectedIndex <> 0 And CBSmoothBlock.SelectedIndex <> 1 Then
            TBSmoothSt3.Text = TBSmoothEd2.Text
        End If
        ButSaveSmData.Enabled = False
    End Sub

    ''' <summary>
    ''' This is the reverse mirror of the block 2/3 boundary, under the same three-or-more-blocks
    ''' condition.
    ''' </summary>
    Private Sub TBSmoothSt3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBSmoothSt3.TextChanged
        If CBSmoothBlock.SelectedIndex <> 0 And CBSmoothBlock.SelectedIndex <> 1 Then
            TBSmoothEd2.Text = TBSmoothSt3.Text
        End If
        ButSaveSmData.Enabled = False
    End Sub

    Private Sub TBSmoothEd3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBSmoothEd3.TextChanged
        ' This test is an equality, unlike the inequality tests above, so the block 3/4 boundary
        ' is linked only when four blocks (index 3) are selected. It is not linked when nothing is
        ' selected.
        If CBSmoothBlock.SelectedIndex = 3 Then
            TBSmoothSt4.Text = TBSmoothEd3.Text
        End If
        ButSaveSmData.Enabled = False
    End Sub

    ''' <summary>
    ''' This is the reverse mirror of the block 3/4 boundary, active only for four blocks.
    ''' </summary>
    Private Sub TBSmoothSt4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBSmoothSt4.TextChanged
        If CBSmoothBlock.SelectedIndex = 3 Then
            TBSmoothEd3.Text = TBSmoothSt4.Text
        End If
        ButSaveSmData.Enabled = False
    End Sub

    ''' <summary>
    ''' A change to a smoothing point count invalidates the saved smoothing state in the same way a
    ''' boundary edit does.
    ''' </summary>
    Private Sub CBSmoothPoints1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBSmoothPoints1.SelectedIndexChanged
        ButSaveSmData.Enabled = False
    End Sub
    Private Sub CBSmoothPoints2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBSmoothPoints2.SelectedIndexChanged
        ButSaveSmData.Enabled = False
    End Sub
    Private Sub CBSmoothPoints3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBSmoothPoints3.SelectedIndexChanged
        ButSaveSmData.Enabled = False
    End Sub
    Private Sub CBSmoothPoints4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBSmoothPoints4.SelectedIndexChanged
        ButSaveSmData.Enabled = False

    End Sub

    ''' <summary>
    ''' The step selections, one per block, disable the save button just as the point counts do.
    ''' </summary>
    Private Sub CBSmoothstep1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBSmoothstep1.SelectedIndexChanged
        ButSaveSmData.Enabled = False
    End Sub
    Private Sub CBSmoothstep2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBSmoothstep2.SelectedIndexChanged
        ButSaveSmData.Enabled = False
    End Sub
    Private Sub CBSmoothstep3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBSmoothstep3.SelectedIndexChanged
        ButSaveSmData.Enabled = False
    End Sub
    Private Sub CBSmoothstep4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBSmoothstep4.SelectedIndexChanged
        ButSaveSmData.Enabled = False
    End Sub


    ''' <summary>
    ''' Enter fires when focus moves into the group box, so merely focusing a control inside it
    ''' disables the save button, even without a change.
    ''' </summary>
    Private Sub GroupBox3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox3.Enter
        ButSaveSmData.Enabled = False
    End Sub
    Private Sub GroupBox6_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox6.Enter
        ButSaveSmData.Enabled = False
    End Sub
    Private Sub GroupBox8_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox8.Enter
        ButSaveSmData.Enabled = False
    End Sub
    Private Sub GroupBox10_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox10.Enter
        ButSaveSmData.Enabled = False
    End Sub

    ''' <summary>
    ''' Rebuilds the shared Ex3_Header string from scratch, because the first assignment replaces
    ''' any earlier content. The date, time, sample, measure mode, crystal and 2d values come from
    ''' shared fields, while atom and edge come from the arguments. Every other key is written with
    ''' an empty value. Each line ends with vbCrLf, so the caller can print the header without
    ''' adding a line break.
    ''' </summary>
    Private Sub CreatEx3Header(ByVal AbsAtom As String, ByVal Edge As String)
        Ex3_Header = "[EX_DATA]" & vbCrLf
        Ex3_Header += "*DATE=" & Header_Date & "[" & Header_Time & "]" & vbCrLf
        Ex3_Header += "*EX_SAMPLE=" & Header_FileName & vbCrLf
        Ex3_Header += "*EX_ATOM=" & Trim(AbsAtom) & vbCrLf
        Ex3_Header += "*EX_EDGE=" & Trim(Edge) & vbCrLf
        Ex3_Header += "*EX_COMMENT=" & vbCrLf
        Ex3_Header += "*EX_GONIO=" & vbCrLf
        Ex3_Header += "*EX_ATTACHIMENT=" & vbCrLf
        Ex3_Header += "*EX_TARGET=" & vbCrLf
        Ex3_Header += "*EX_FILAMENT=" & vbCrLf
        Ex3_Header += "*EX_MEASURE=" & Trim(Measure_Mode) & vbCrLf
        Ex3_Header += "*EX_I0_DETECTOR=" & vbCrLf
        Ex3_Header += "*EX_I_DETECTOR=" & vbCrLf
        ' Unlike atom, edge and measure mode, Header_Mono and Header_2D are written untrimmed. The
        ' crystal line also keeps a space after the "=".
        Ex3_Header += "*EX_CRYSTAL= " & Header_Mono & vbCrLf
        Ex3_Header += "*EX_2D=" & Header_2D & vbCrLf
        Ex3_Header += "*EX_KV=" & vbCrLf
        Ex3_Header += "*EX_MA=" & vbCrLf
        Ex3_Header += "*EX_SLIT_DS=" & vbCrLf
        Ex3_Header += "*EX_SLIT_RS=" & vbCrLf
        Ex3_Header += "*EX_SLIT_H=" & vbCrLf
        Ex3_Header += "*EX_REPEAT=" & vbCrLf
        Ex3_Header += "*EX_AREA1=" & vbCrLf
        Ex3_Header += "*EX_AREA2=" & vbCrLf
        Ex3_Header += "*EX_AREA3=" & vbCrLf
        Ex3_Header += "*EX_AREA4=" & vbCrLf
        Ex3_Header += "*EX_AREA5=" & vbCrLf

    End Sub

    ''' <summary>
    ''' Appends fixed-width rows to the caller's string s. Flg_Save 0 uses the DataPoints smoothed
    ''' arrays and 1 uses the IntDataPoints interpolated arrays; any other value leaves s unchanged.
    ''' Each value is formatted and then right-aligned by RSet, which pads on the left and keeps
    ''' only the leftmost characters when the text is longer than the width. Each table ends with a
    ''' Chr(26) line.
    ''' </summary>
    Private Sub CreatPfFormatData(ByVal Flg_Save As Integer, ByRef s As String)
        Select Case Flg_Save
            Case 0
                For i = 0 To DataPoints - 1
                    ' Example: angle 12.3456789 formats as "12.34568" (8 chars) and RSet to 10
                    ' gives "  12.34568". The "#" placeholders suppress a leading zero, so 0.5
                    ' becomes ".50000".
                    s += RSet(Format(Angle_Cal(i), "##.00000"), 10)
                    s += RSet(Format(Angle_Obs(i), "##.00000"), 10)
                    s += RSet(Format(DwellTime(i), "##.00"), 10) & " "
                    ' The width is 9 here, so a count of 123.456789 formats to 10 characters and
                    ' RSet keeps the leftmost 9, "123.45678". Values below 100 fit, for example
                    ' 0.5 becomes "  .500000".
                    s += RSet(Format(I0_Smooth(i), "##.000000"), 9) & " "
                    s += RSet(Format(It_Smooth(i), "##.000000"), 9) & vbCrLf
                Next
                s += Chr(26) & vbCrLf
            Case 1
                For i = 0 To IntDataPoints - 1
                    ' The interpolated grid has one angle per point, so it fills both angle
                    ' columns.
                    s += RSet(Format(Int_Angle(i), "##.00000"), 10)
                    s += RSet(Format(Int_Angle(i), "##.00000"), 10)
                    ' A fixed dwell of 1 keeps the column layout: it formats as "1.00" and is
                    ' padded to "      1.00".
                    s += RSet(Format(1, "##.00"), 10) & " "
                    s += RSet(Format(Int_I0_cps(i), "##.000000"), 9) & " "
                    s += RSet(Format(Int_It_cps(i), "##.000000"), 9) & vbCrLf
                Next
                s += Chr(26) & vbCrLf
        End Select


    End Sub

    ''' <summary>
    ''' Handles both the menu item and the toolbar button. The order is: reject unsupported read
    ''' formats, settle the directory, then branch on Flg_SaveFileFormat (1 writes ex3, 2 writes mt,
    ''' other values write nothing).
    ''' </summary>
    Private Sub ConvertedFileSaveSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConvertedFileSaveSToolStripMenuItem.Click, ConvertedFileSaveSToolStripButton.Click
        ' An ex3 input (format 1) is refused only when the ex3 output option is checked. An mt
        ' input (format 2) is always refused.
        If Flg_FileFormat = 1 Then
            If RButSelectRexFormat.Checked = True Then
                MessageBox.Show("Read File is ex3 File. Program Error", "Error", MessageBoxButtons.OK)
                Exit Sub
            End If
        ElseIf Flg_FileFormat = 2 Then
            MessageBox.Show("Read File is mt File. Program Error", "Error", MessageBoxButtons.OK)
            Exit Sub
        End If
        ' An empty or no longer existing remembered directory falls back to BL_User_Path, so the
        ' dialog always opens in an existing folder.
        If Cur_Path_Param = "" Then Cur_Path_Param = BL_User_Path
        If Directory.Exists(Cur_Path_Param) = False Then Cur_Path_Param = BL_User_Path

        Select Case Flg_SaveFileFormat
            Case 1
                ' Repeats the dialog until the chosen name ends in ".ex3" but not "..ex3". Cancel
                ' leaves the Sub without writing anything.
                Do
                    SaveFileDialog1.Filter = "ex3 file(*.ex3)|*.ex3"
                    SaveFileDialog1.InitialDirectory = Cur_Path_Param
                    Dim i As Integer
                    Dim s As String
                    ' Scans ReadFileName backwards from its last character to build the proposed
                    ' name. Hitting a directory separator before any dot keeps the whole name. If
                    ' ReadFileName is empty the loop does not run, and SaveFileName keeps its
                    ' previous value.
                    i = Len(ReadFileName)
                    Do While (i >= 1)
                        s = Mid(ReadFileName, i, 1)
                        If s = IO.Path.DirectorySeparatorChar Then
                            SaveFileName = Mid(ReadFileName, 1, Len(ReadFileName))
                            Exit Do
                        ElseIf s = "." Then
                            ' The extension is matched against the end of the whole trimmed name,
                            ' not against the dot just found. Example: "C:\d\s1.qd" gives
                            ' "C:\d\s1".
                            If Strings.Right(Trim(ReadFileName), 3) = ".qd" Then
                                SaveFileName = Mid(ReadFileName, 1, i - 1)
                                Exit Do
                            ElseIf Strings.Right(Trim(ReadFileName), 4) = ".ex3" Then
                                SaveFileName = Mid(ReadFileName, 1, i - 1)
                                Exit Do
                            ElseIf Strings.Right(Trim(ReadFileName), 3) = ".mt" Then
                                SaveFileName = Mid(ReadFileName, 1, i - 1)
                                Exit Do
                            Else
                                ' Replace with a start position returns only the part from
                                ' position i onward, with dots turned into underscores. Example:
                                ' "C:\d\run.dat" gives "C:\d\run" + "_dat" = "C:\d\run_dat".
                                SaveFileName = Mid(ReadFileName, 1, i - 1) + Replace(ReadFileName, ".", "_", i)
                                Exit Do
                            End If
                        End If
                        i -= 1
                    Loop

                    SaveFileDialog1.FileName = SaveFileName
                    If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                        SaveFileName = SaveFileDialog1.FileName
                        ' The check runs on the trimmed name. A double dot such as "a..ex3" is
                        ' rejected too, and either error shows a message and reopens the dialog.
                        If Strings.Right(Trim(SaveFileName), 4) <> ".ex3" Then
                            MessageBox.Show("file extension error", "File name error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ElseIf Strings.Right(Trim(SaveFileName), 5) = "..ex3" Then
                            MessageBox.Show("file extension error", "File name error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            Exit Do
                        End If
                    Else
                        Exit Sub
                    End If
                Loop
                ' The header is built only after a valid name is accepted, from the trimmed atom
                ' and edge combo texts.
                Call CreatEx3Header(Trim(CBAbsAtom.Text), Trim(CBEdge.Text))

                Dim FileNum As Integer

                ' FreeFile supplies an unused file number. Output mode creates the file or
                ' overwrites an existing one.
                FileNum = FreeFile()
                FileOpen(FileNum, SaveFileName, OpenMode.Output)
                ' Print adds no line break, which relies on Ex3_Header already ending with vbCrLf.
                ' The following PrintLine then inserts a blank line before "[EX_BEGIN]".
                Print(FileNum, Ex3_Header)
                PrintLine(FileNum)
                PrintLine(FileNum, "[EX_BEGIN]")
                For i = 0 To DataPoints - 1
                    ' Each row holds the energy with 8 decimals, then mt from column 17. Example:
                    ' 7112.5 prints as "7112.50000000" (13 chars), padded out to column 16. An
                    ' energy text longer than 16 characters would push TAB onto the next line.
                    PrintLine(FileNum, Format(Energy(i), "######.00000000"), TAB(17), Format(Mt(i), "0.00000000"))
                Next

                PrintLine(FileNum)
                PrintLine(FileNum, "[EX_END]")
                ' FileClose with no arguments closes every file opened through FileOpen, not just
                ' FileNum.
                FileClose()
            ' The mt output uses the same name-proposal and extension loop, but the file holds
            ' only the data rows: no header and no begin/end markers.
            Case 2
                Dim FileNum As Integer
                Do
                    SaveFileDialog1.Filter = "mt file(*.mt)|*.mt"
                    SaveFileDialog1.InitialDirectory = Cur_Path_Param
                    Dim i As Integer
                    Dim s As String
                    i = Len(ReadFileName)
                    Do While (i >= 1)
                        s = Mid(ReadFileName, i, 1)
                        If s = IO.Path.DirectorySeparatorChar Then
                            SaveFileName = Mid(ReadFileName, 1, Len(ReadFileName))
                            Exit Do
                        ElseIf s = "." Then
                            If Strings.Right(Trim(ReadFileName), 3) = ".qd" Then
                                SaveFileName = Mid(ReadFileName, 1, i - 1)
                                Exit Do
                            ElseIf Strings.Right(Trim(ReadFileName), 4) = ".ex3" Then
                                SaveFileName = Mid(ReadFileName, 1, i - 1)
                                Exit Do
                            ElseIf Strings.Right(Trim(ReadFileName), 3) = ".mt" Then
                                SaveFileName = Mid(ReadFileName, 1, i - 1)
                                Exit Do
                            Else
                                SaveFileName = Mid(ReadFileName, 1, i - 1) + Replace(ReadFileName, ".", "_", i)
                                Exit Do
                            End If
                        End If
                        i -= 1
                    Loop

                    SaveFileDialog1.FileName = SaveFileName
                    If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                        SaveFileName = SaveFileDialog1.FileName

                        ' Same validation as for ex3, with ".mt" and "..mt" as the extensions
                        ' checked.
                        If Strings.Right(Trim(SaveFileName), 3) <> ".mt" Then
                            MessageBox.Show("file extension error", "File name error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ElseIf Strings.Right(Trim(SaveFileName), 4) = "..mt" Then
                            MessageBox.Show("file extension error", "File name error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            Exit Do
                        End If
                    Else
                        Exit Sub
                    End If

                Loop

                FileNum = FreeFile()
                FileOpen(FileNum, SaveFileName, OpenMode.Output)
                ' Rows use the identical energy/mt layout as the ex3 data section, so the two
                ' files differ only by the ex3 header and markers.
                For i = 0 To DataPoints - 1
                    PrintLine(FileNum, Format(Energy(i), "######.00000000"), TAB(17), Format(Mt(i), "0.00000000"))
                Next
                ' All FileOpen handles are closed here as well.
                FileClose()

        End Select

    End Sub


End Class

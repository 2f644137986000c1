' Builds a piecewise-linear energy grid from up to five consecutive blocks, each with a start
' energy, an end energy and a step, then hands the grid to the rest of the program or saves it to
' an .intp file. The combo box sets NumBlocks, and that count drives each stage. The check button
' runs CheckInput, then CalcInput, then SetEnergyStep. CheckInput parses and validates the text
' boxes into the Energy and EnergyStep fields. CalcInput snaps each block end onto its step grid
' and counts points. SetEnergyStep fills SetEnergy, and the result is also rendered into FileText.
' Set and Save read that shared state, so they are only enabled after a successful check.
Imports System.IO

Public Class SetIntEnergy
    Dim Energy1 As Double
    Dim Energy2 As Double
    Dim Energy3 As Double
    Dim Energy4 As Double
    Dim Energy5 As Double
    Dim Energy6 As Double
    ''' <summary>
    ''' Holds the computed grid, indices 0 to 8191. The check handler rejects totals of 8192 or
    ''' more, so SetEnergyStep never writes past the end.
    ''' </summary>
    Dim SetEnergy(8191) As Double
    Dim EnergyStep1 As Double
    Dim EnergyStep2 As Double
    Dim EnergyStep3 As Double
    Dim EnergyStep4 As Double
    Dim EnergyStep5 As Double
    Dim DataPoints1 As Integer
    Dim DataPoints2 As Integer
    Dim DataPoints3 As Integer
    Dim DataPoints4 As Integer
    Dim DataPoints5 As Integer
    ''' <summary>
    ''' Sum of all block point counts. Adjacent blocks share their boundary energy, so that point is
    ''' counted only once.
    ''' </summary>
    Dim TotalDataPoints As Integer
    Dim NumBlocks As Integer
    ''' <summary>
    ''' Text of the last successful check: a count line, the [EX_BEGIN] marker, one value per line
    ''' and [EX_END]. The Save handler writes it out unchanged.
    ''' </summary>
    Dim FileText As String

    ''' <summary>
    ''' 1 means the input is not valid. The check handler sets it to 1 before calling CheckInput,
    ''' and only a fully successful CheckInput resets it to 0.
    ''' </summary>
    Dim Flg_CheckInput As Integer


    Private Sub SetIntEnergy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting the index here raises SelectedIndexChanged, which sets NumBlocks to 1. Without
        ' it, NumBlocks stays 0 and CheckInput falls through to its "Input Error" case.
        If CbNumberofBlocks.SelectedIndex = -1 Then
            CbNumberofBlocks.SelectedIndex = 0
        End If

        ButSaveIntE.Enabled = False
        ButSetIntE.Enabled = False
        ButClose.Enabled = True
        IntEnergyFileSaveToolStripBut.Enabled = False

    End Sub

    Private Sub CbNumberofBlocks_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CbNumberofBlocks.SelectedIndexChanged
        ' Index 0 to 4 maps to 1 to 5 blocks. Block n uses end-energy box n+1, step box n and
        ' point label n, so only those controls are enabled. The boxes for Energy1 and Energy2 are
        ' always in use and are not touched here.
        Select Case CbNumberofBlocks.SelectedIndex
            Case 0
                TbSetEnergy3.Enabled = True
                TbSetEnergy4.Enabled = True
                TbSetEnergy3.Enabled = False
                TbSetEnergy4.Enabled = False
                TbSetEnergy5.Enabled = False
                TbSetEnergy6.Enabled = False
                TbSetEnergyStep1.Enabled = True
                TbSetEnergyStep2.Enabled = False
                TbSetEnergyStep3.Enabled = False
                TbSetEnergyStep4.Enabled = False
                TbSetEnergyStep5.Enabled = False
                LblDataPoints1.Enabled = True
                LblDataPoints2.Enabled = False
                LblDataPoints3.Enabled = False
                LblDataPoints4.Enabled = False
                LblDataPoints5.Enabled = False
                NumBlocks = 1
            Case 1
                TbSetEnergy3.Enabled = True
                TbSetEnergy4.Enabled = True
                TbSetEnergy3.Enabled = True
                TbSetEnergy4.Enabled = False
                TbSetEnergy5.Enabled = False
                TbSetEnergy6.Enabled = False
                TbSetEnergyStep1.Enabled = True
                TbSetEnergyStep2.Enabled = True
                TbSetEnergyStep3.Enabled = False
                TbSetEnergyStep4.Enabled = False
                TbSetEnergyStep5.Enabled = False
                LblDataPoints1.Enabled = True
                LblDataPoints2.Enabled = True
                LblDataPoints3.Enabled = False
                LblDataPoints4.Enabled = False
                LblDataPoints5.Enabled = False
                NumBlocks = 2
            Case 2
                TbSetEnergy3.Enabled = True
                TbSetEnergy4.Enabled = True
                TbSetEnergy3.Enabled = True
                TbSetEnergy4.Enabled = True
                TbSetEnergy5.Enabled = False
                TbSetEnergy6.Enabled = False
                TbSetEnergyStep1.Enabled = True
                TbSetEnergyStep2.Enabled = True
                TbSetEnergyStep3.Enabled = True
                TbSetEnergyStep4.Enabled = False
                TbSetEnergyStep5.Enabled = False
                LblDataPoints1.Enabled = True
                LblDataPoints2.Enabled = True
                LblDataPoints3.Enabled = True
                LblDataPoints4.Enabled = False
                LblDataPoints5.Enabled = False
                NumBlocks = 3

            Case 3
                TbSetEnergy3.Enabled = True
                TbSetEnergy4.Enabled = True
                TbSetEnergy3.Enabled = True
                TbSetEnergy4.Enabled = True
                TbSetEnergy5.Enabled = True
                TbSetEnergy6.Enabled = False
                TbSetEnergyStep1.Enabled = True
                TbSetEnergyStep2.Enabled = True
                TbSetEnergyStep3.Enabled = True
                TbSetEnergyStep4.Enabled = True
                TbSetEnergyStep5.Enabled = False
                LblDataPoints1.Enabled = True
                LblDataPoints2.Enabled = True
                LblDataPoints3.Enabled = True
                LblDataPoints4.Enabled = True
                LblDataPoints5.Enabled = False
                NumBlocks = 4

            Case 4
                TbSetEnergy3.Enabled = True
                TbSetEnergy4.Enabled = True
                TbSetEnergy3.Enabled = True
                TbSetEnergy4.Enabled = True
                TbSetEnergy5.Enabled = True
                TbSetEnergy6.Enabled = True
                TbSetEnergyStep1.Enabled = True
                TbSetEnergyStep2.Enabled = True
                TbSetEnergyStep3.Enabled = True
                TbSetEnergyStep4.Enabled = True
                TbSetEnergyStep5.Enabled = True
                LblDataPoints1.Enabled = True
                LblDataPoints2.Enabled = True
                LblDataPoints3.Enabled = True
                LblDataPoints4.Enabled = True
                LblDataPoints5.Enabled = True
                NumBlocks = 5
        End Select

    End Sub

    Private Sub ButCheckIntE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButCheckIntE.Click
        ' Defaults to failure so that every early Exit Sub inside CheckInput leaves the buttons
        ' disabled.
        Flg_CheckInput = 1
        Call CheckInput(NumBlocks)
        If Flg_CheckInput = 1 Then
            ButSaveIntE.Enabled = False
            ButSetIntE.Enabled = False
            IntEnergyFileSaveToolStripBut.Enabled = False
            Exit Sub
        End If
        Call CalcInput(NumBlocks)
        ' SetEnergy has 8192 slots, so at most 8191 points are accepted.
        If TotalDataPoints >= 8192 Then
            MessageBox.Show("Too Many Data Points!!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ButSaveIntE.Enabled = False
            ButSetIntE.Enabled = False
            IntEnergyFileSaveToolStripBut.Enabled = False
            Exit Sub
        End If
        Call SetEnergyStep(NumBlocks)

        ' Each value uses the "#.0000000" format, which gives seven decimals with no leading zero
        ' below 1. For example, 0.5 becomes ".5000000".
        FileText = Trim(TotalDataPoints) & " points" & vbCrLf
        FileText = FileText & "[EX_BEGIN]" & vbCrLf
        For i = 0 To TotalDataPoints - 1
            FileText = FileText & Format(SetEnergy(i), "#.0000000") & vbCrLf
        Next i
        FileText = FileText & "[EX_END]"
        TbIntEnergySet.Text = FileText
        ButSaveIntE.Enabled = True
        ButSetIntE.Enabled = True
        IntEnergyFileSaveToolStripBut.Enabled = True
    End Sub
    ''' <summary>
    ''' Validates blocks in order and stops at the first problem, after showing a message. Values
    ''' are rounded to two decimals. Text that CDbl cannot convert is caught and reported as
    ''' "Illegal Energy". A step must be greater than 0, and each end energy must be strictly above
    ''' the previous one. Flg_CheckInput is set to 0 only when the block count is reached. A Blocks
    ''' value outside 1 to 5 reads every box and then shows "Input Error".
    ''' </summary>
    Private Sub CheckInput(ByVal Blocks As Integer)
        Try
            Energy1 = Math.Round(CDbl(Trim(TbSetEnergy1.Text)), 2)
            Energy2 = Math.Round(CDbl(Trim(TbSetEnergy2.Text)), 2)
            EnergyStep1 = Math.Round(CDbl(Trim(TbSetEnergyStep1.Text)), 2)
            If EnergyStep1 <= 0 Then
                MessageBox.Show("Illegal EnergyStep", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("Illegal Energy", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        If Energy2 <= Energy1 Then
            MessageBox.Show("Set the Energy from lower energy to higer energy")
            Exit Sub
        End If
        ' Later boxes are only read when more blocks are requested, so disabled boxes with
        ' leftover text cannot cause an error.
        If Blocks = 1 Then
            Flg_CheckInput = 0
            Exit Sub
        End If
        Try
            Energy3 = Math.Round(CDbl(Trim(TbSetEnergy3.Text)), 2)
            EnergyStep2 = Math.Round(CDbl(Trim(TbSetEnergyStep2.Text)), 2)
            If EnergyStep2 <= 0 Then
                MessageBox.Show("Illegal EnergyStep", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("Illegal Energy", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        If Energy3 <= Energy2 Then
            MessageBox.Show("Set the Energy from lower energy to higer energy")
            Exit Sub
        End If
        If Blocks = 2 Then
            Flg_CheckInput = 0
            Exit Sub
        End If

        Try
            Energy4 = Math.Round(CDbl(Trim(TbSetEnergy4.Text)), 2)
            EnergyStep3 = Math.Round(CDbl(Trim(TbSetEnergyStep3.Text)), 2)
            If EnergyStep3 <= 0 Then
                MessageBox.Show("Illegal EnergyStep", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("Illegal Energy", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        If Energy4 <= Energy3 Then
            MessageBox.Show("Set the Energy from lower energy to higer energy")
            Exit Sub
        End If
        If Blocks = 3 Then
            Flg_CheckInput = 0
            Exit Sub
        End If
        Try
            Energy5 = Math.Round(CDbl(Trim(TbSetEnergy5.Text)), 2)
            EnergyStep4 = Math.Round(CDbl(Trim(TbSetEnergyStep4.Text)), 2)
            If EnergyStep4 <= 0 Then
                MessageBox.Show("Illegal EnergyStep", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("Illegal Energy", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        If Energy5 <= Energy4 Then
            MessageBox.Show("Set the Energy from lower energy to higer energy")
            Exit Sub
        End If
        If Blocks = 4 Then
            Flg_CheckInput = 0
            Exit Sub
        End If

        Try
            Energy6 = Math.Round(CDbl(Trim(TbSetEnergy6.Text)), 2)
            EnergyStep5 = Math.Round(CDbl(Trim(TbSetEnergyStep5.Text)), 2)
            If EnergyStep5 <= 0 Then
                MessageBox.Show("Illegal EnergyStep", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("Illegal Energy", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        If Energy6 <= Energy5 Then
            MessageBox.Show("Set the Energy from lower energy to higer energy")
            Exit Sub
        End If
        If Blocks = 5 Then
            Flg_CheckInput = 0
            Exit Sub
        End If
        MessageBox.Show("Input Error", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub



    ''' <summary>
    ''' For each block, the span is divided by the step and Math.Round (banker's rounding) picks the
    ''' number of steps. The end energy is then moved onto that grid, and because the next block
    ''' starts from this moved value, any snap carries forward. The snapped values are written back
    ''' to the boxes so the user sees the real grid. For example, Energy1=0, Energy2=10.3 and step
    ''' 0.5 give 20.6, rounded to 21 steps, so Energy2 becomes 10.5 and the block has 22 points.
    ''' </summary>
    Private Sub CalcInput(ByVal block As Integer)
        DataPoints1 = CInt(Math.Round((Energy2 - Energy1) / EnergyStep1))
        Energy2 = Energy1 + EnergyStep1 * DataPoints1
        ' Only the first block adds 1 for its starting point. Every later block begins at the
        ' previous block's end, which is already counted. For example, 0 to 10 in steps of 0.5
        ' gives 21 points, and 10 to 15 in steps of 1 adds 5 points (11 to 15), for a total of 26.
        DataPoints1 = DataPoints1 + 1
        TbSetEnergy1.Text = Format(Energy1, "######.00")
        TbSetEnergy2.Text = Format(Energy2, "######.00")
        TbSetEnergyStep1.Text = Format(EnergyStep1, "##.00")
        LblDataPoints1.Text = CStr(DataPoints1)
        If block = 1 Then
            TotalDataPoints = DataPoints1
            Exit Sub
        End If

        ' This count excludes the shared start point, so the label shows only the new points this
        ' block adds.
        DataPoints2 = CInt(Math.Round((Energy3 - Energy2) / EnergyStep2))
        Energy3 = Energy2 + EnergyStep2 * DataPoints2
        TbSetEnergy3.Text = Format(Energy3, "######.00")
        TbSetEnergyStep2.Text = Format(EnergyStep2, "##.00")
        LblDataPoints2.Text = CStr(DataPoints2)
        If block = 2 Then
            TotalDataPoints = DataPoints1 + DataPoints2
            Exit Sub
        End If
        DataPoints3 = CInt(Math.Round((Energy4 - Energy3) / EnergyStep3))
        Energy4 = Energy3 + EnergyStep3 * DataPoints3
        TbSetEnergy4.Text = Format(Energy4, "######.00")
        TbSetEnergyStep3.Text = Format(EnergyStep3, "##.00")
        LblDataPoints3.Text = CStr(DataPoints3)
        If block = 3 Then
            TotalDataPoints = DataPoints1 + DataPoints2 + DataPoints3
            Exit Sub
        End If
        DataPoints4 = CInt(Math.Round((Energy5 - Energy4) / EnergyStep4))
        Energy5 = Energy4 + EnergyStep4 * DataPoints4
        TbSetEnergy5.Text = Format(Energy5, "######.00")
        TbSetEnergyStep4.Text = Format(EnergyStep4, "##.00")
        LblDataPoints4.Text = CStr(DataPoints4)
        If block = 4 Then
            TotalDataPoints = DataPoints1 + DataPoints2 + DataPoints3 + DataPoints4
            Exit Sub
        End If

        DataPoints5 = CInt(Math.Round((Energy6 - Energy5) / EnergyStep5))
        Energy6 = Energy5 + EnergyStep5 * DataPoints5
        TbSetEnergy6.Text = Format(Energy6, "######.00")
        TbSetEnergyStep5.Text = Format(EnergyStep5, "##.00")
        LblDataPoints5.Text = CStr(DataPoints5)
        If block = 5 Then
            TotalDataPoints = DataPoints1 + DataPoints2 + DataPoints3 + DataPoints4 + DataPoints5
            Exit Sub
        End If
    End Sub



    ''' <summary>
    ''' Fills SetEnergy from the counts and snapped energies that CalcInput left, so it must run
    ''' after CalcInput. Block 1 fills indices 0 to DataPoints1-1 starting at Energy1. Each later
    ''' block starts at j=1, so its first value is one step above the previous end. Its offset is
    ''' the running total of earlier points, which avoids writing the shared boundary twice.
    ''' </summary>
    Private Sub SetEnergyStep(ByVal Blocks As Integer)
        For j = 0 To DataPoints1 - 1
            SetEnergy(j) = Energy1 + (EnergyStep1 * j)
        Next
        If Blocks = 1 Then Exit Sub
        For j = 1 To DataPoints2
            ' With DataPoints1=21, j=1 writes index 21, directly after the last index of block 1
            ' (20).
            SetEnergy(DataPoints1 - 1 + j) = Energy2 + (EnergyStep2 * j)
        Next
        If Blocks = 2 Then Exit Sub
        For j = 1 To DataPoints3
            SetEnergy(DataPoints1 - 1 + DataPoints2 + j) = Energy3 + (EnergyStep3 * j)
        Next
        If Blocks = 3 Then Exit Sub
        For j = 1 To DataPoints4
            SetEnergy(DataPoints1 - 1 + DataPoints2 + DataPoints3 + j) = Energy4 + (EnergyStep4 * j)
        Next
        If Blocks = 4 Then Exit Sub
        For j = 1 To DataPoints5
            SetEnergy(DataPoints1 - 1 + DataPoints2 + DataPoints3 + DataPoints4 + j) = Energy5 + (EnergyStep5 * j)
        Next
    End Sub


    Private Sub ButSetIntE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButSetIntE.Click
        ' Clears the shared array before copying, so values left from a longer earlier grid do not
        ' remain after the new points.
        Array.Clear(IntEnergy, 0, 8911)
        For i = 0 To TotalDataPoints - 1
            IntEnergy(i) = SetEnergy(i)
        Next
        ' Publishes the point count together with the values. The OK result tells the code that
        ' opened this form that new data is available.
        IntDataPoints = TotalDataPoints

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ButClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButClose.Click
        ' Cancel leaves IntEnergy and IntDataPoints unchanged.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both the button and the toolbar item save the same FileText, so either one writes the result
    ''' of the last successful check.
    ''' </summary>
    Private Sub ButSaveIntE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButSaveIntE.Click, IntEnergyFileSaveToolStripBut.Click
        ' Falls back to BL_User_Path when no previous folder is recorded or the recorded folder no
        ' longer exists, so the dialog always opens in an existing place.
        If Cur_Path_Param = "" Then
            Cur_Path_Param = BL_User_Path
        End If
        If Not System.IO.Directory.Exists(Cur_Path_Param) Then
            Cur_Path_Param = BL_User_Path
        End If
        SaveFileDialog1.Filter = "interpolation file(*.intp)|*.intp"
        SaveFileDialog1.InitialDirectory = Cur_Path_Param


        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim WriteFileName As String = SaveFileDialog1.FileName
            Dim WriteFileNum As Integer = FreeFile()
            ' OpenMode.Output creates the file or overwrites an existing one.
            FileOpen(WriteFileNum, WriteFileName, OpenMode.Output)
            ' Print writes FileText as it is, and FileClose with no argument closes every file
            ' opened through FileOpen.
            Print(WriteFileNum, FileText)
            FileClose()
        End If
    End Sub

End Class

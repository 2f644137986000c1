' Smooths the loaded spectrum in one to four energy blocks, each with its own method, and splices
' the smoothed values back into a single curve. One click handler does the whole job in order. It
' reads and checks the block energy limits and smooths Mt block by block through the shared
' scratch buffer Mt_Smooth_Cal. When Flg_FileFormat is 0 it does the same for I0_cps. It then
' copies each block's result into Mt_Smooth or I0_cps_Smooth over that block's energy span and
' rebuilds I0_Smooth and It_Smooth. Last, it plots the result, clears earlier interpolation
' results and prepares the smoothing-condition text for saving.
Partial Public Class QConMain
    Inherits System.Windows.Forms.Form

#Region " Smoothing "

    ''' <summary>
    ''' Runs the whole smoothing pass. Any invalid energy input shows a message and exits before any
    ''' array is touched, so the previous smoothed arrays stay as they were.
    ''' </summary>
    Private Sub ButSmoothing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButSmoothing.Click
        ' Disabling the save button and emptying SmoothFileText first means an early exit leaves
        ' nothing saveable; both are set again only at the end of a complete run.
        ButSaveSmData.Enabled = False
        SmoothFileText = ""

        Dim f As Integer
        ' SEn and EEn are the start and end energies of block n. Blocks beyond the selected count
        ' keep their default of 0 and are never read.
        Dim SE1, SE2, SE3, SE4, EE1, EE2, EE3, EE4 As Double

        ' SelectedIndex k means k + 1 blocks, so 0 uses block 1 only and 3 uses all four blocks.
        Select Case CBSmoothBlock.SelectedIndex
            Case 0
                Try
                    ' Assigning the trimmed text to a Double relies on implicit string-to-number
                    ' conversion. Text that cannot convert throws, and the Catch turns that into a
                    ' message and an exit.
                    SE1 = Trim(TBSmoothSt1.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    EE1 = Trim(TBSmoothEd1.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                ' Each block must span a positive energy range. Equal start and end is rejected as
                ' well.
                If EE1 <= SE1 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' The range is checked against the data only at the outer edges: the first block's
                ' start must lie below MaxEnergy() and the last block's end above MinEnergy().
                If SE1 >= MaxEnergy() Then
                    MessageBox.Show("Start Energy is too high", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If EE1 <= MinEnergy() Then
                    MessageBox.Show("End Energy is too low", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            ' Two blocks: the outer range check below uses SE1 and EE2. SE2 and EE2 are only
            ' checked against each other, not against block 1.
            Case 1
                Try
                    SE1 = Trim(TBSmoothSt1.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    EE1 = Trim(TBSmoothEd1.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    SE2 = Trim(TBSmoothSt2.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    EE2 = Trim(TBSmoothEd2.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                If EE1 <= SE1 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error Block 1", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If EE2 <= SE2 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error Block 2", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If SE1 >= MaxEnergy() Then
                    MessageBox.Show("Start Energy is too high", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If EE2 <= MinEnergy() Then
                    MessageBox.Show("End Energy is too low", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            ' Three blocks: same pattern, with EE3 as the outer end energy.
            Case 2
                Try
                    SE1 = Trim(TBSmoothSt1.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    EE1 = Trim(TBSmoothEd1.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    SE2 = Trim(TBSmoothSt2.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    EE2 = Trim(TBSmoothEd2.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    SE3 = Trim(TBSmoothSt3.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    EE3 = Trim(TBSmoothEd3.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                If EE1 <= SE1 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error Block 1", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If EE2 <= SE2 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error Block 2", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If EE3 <= SE3 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error Block 3", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If SE1 >= MaxEnergy() Then
                    MessageBox.Show("Start Energy is too high", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If EE3 <= MinEnergy() Then
                    MessageBox.Show("End Energy is too low", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            ' Four blocks: same pattern, with EE4 as the outer end energy.
            Case 3
                Try
                    SE1 = Trim(TBSmoothSt1.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    EE1 = Trim(TBSmoothEd1.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    SE2 = Trim(TBSmoothSt2.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    EE2 = Trim(TBSmoothEd2.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    SE3 = Trim(TBSmoothSt3.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    EE3 = Trim(TBSmoothEd3.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    SE4 = Trim(TBSmoothSt4.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    EE4 = Trim(TBSmoothEd4.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                If EE1 <= SE1 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error Block 1", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If EE2 <= SE2 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error Block 2", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If EE3 <= SE3 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error Block 3", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If EE4 <= SE4 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error Block 4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If SE1 >= MaxEnergy() Then
                    MessageBox.Show("Start Energy is too high", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If EE4 <= MinEnergy() Then
                    MessageBox.Show("End Energy is too low", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
        End Select

        ' Block 1's radio buttons pick the method, and its two combo boxes give the point count
        ' and step. The result is taken from Mt_Smooth_Cal, which the copy loop below reads. The
        ' whole spectrum is smoothed; cutting it down to the block's energy span happens later in
        ' the splice.
        If RButSG1.Checked = True Then
            SGsmooth(CInt(Trim(CBSmoothPoints1.Text)), CInt(Trim(CBSmoothstep1.Text)))
        ElseIf RButAverage1.Checked = True Then
            AverageSmooth(CInt(Trim(CBSmoothPoints1.Text)), CInt(Trim(CBSmoothstep1.Text)))
        ElseIf RButNoSmooth1.Checked = True Then
            ' The no-smoothing option copies raw Mt into the scratch buffer, so the splice code
            ' treats it like any other block.
            For f = 0 To DataPoints - 1
                Mt_Smooth_Cal(f) = Mt(f)
            Next
        End If
        ' Each block keeps its own full-length copy, because Mt_Smooth_Cal is reused by the next
        ' block.
        For f = 0 To DataPoints - 1
            Mt_Smooth_Block1(f) = Mt_Smooth_Cal(f)
        Next
        ' Zeroes the first DataPoints - 1 entries of the scratch buffer before the next block
        ' reuses it.
        Array.Clear(Mt_Smooth_Cal, 0, DataPoints - 1)


        ' Nested index tests run blocks 2, 3 and 4 only when the block count reaches them. For
        ' example, index 2 passes the tests against 0 and 1 but fails the one against 2, so three
        ' blocks are smoothed.
        If CBSmoothBlock.SelectedIndex <> 0 Then
            If RButSG2.Checked = True Then
                SGsmooth(CInt(Trim(CBSmoothPoints2.Text)), CInt(Trim(CBSmoothstep2.Text)))
            ElseIf RButAverage2.Checked = True Then
                AverageSmooth(CInt(Trim(CBSmoothPoints2.Text)), CInt(Trim(CBSmoothstep2.Text)))
            ElseIf RButNoSmooth2.Checked = True Then
                For f = 0 To DataPoints - 1
                    Mt_Smooth_Cal(f) = Mt(f)
                Next
            End If
            For f = 0 To DataPoints - 1
                Mt_Smooth_Block2(f) = Mt_Smooth_Cal(f)
            Next
            Array.Clear(Mt_Smooth_Cal, 0, DataPoints - 1)
            If CBSmoothBlock.SelectedIndex <> 1 Then
                If RButSG3.Checked = True Then
                    SGsmooth(CInt(Trim(CBSmoothPoints3.Text)), CInt(Trim(CBSmoothstep3.Text)))
                ElseIf RButAverage3.Checked = True Then
                    AverageSmooth(CInt(Trim(CBSmoothPoints3.Text)), CInt(Trim(CBSmoothstep3.Text)))
                ElseIf RButNoSmooth3.Checked = True Then
                    For f = 0 To DataPoints - 1
                        Mt_Smooth_Cal(f) = Mt(f)
                    Next
                End If
                For f = 0 To DataPoints - 1
                    Mt_Smooth_Block3(f) = Mt_Smooth_Cal(f)
                Next
                Array.Clear(Mt_Smooth_Cal, 0, DataPoints - 1)
                If CBSmoothBlock.SelectedIndex <> 2 Then
                    If RButSG4.Checked = True Then
                        SGsmooth(CInt(Trim(CBSmoothPoints4.Text)), CInt(Trim(CBSmoothstep4.Text)))
                    ElseIf RButAverage4.Checked = True Then
                        AverageSmooth(CInt(Trim(CBSmoothPoints4.Text)), CInt(Trim(CBSmoothstep4.Text)))
                    ElseIf RButNoSmooth4.Checked = True Then
                        For f = 0 To DataPoints - 1
                            Mt_Smooth_Cal(f) = Mt(f)
                        Next
                    End If
                    For f = 0 To DataPoints - 1
                        Mt_Smooth_Block4(f) = Mt_Smooth_Cal(f)
                    Next
                    Array.Clear(Mt_Smooth_Cal, 0, DataPoints - 1)
                End If
            End If
        End If

        ' I0 is smoothed only when Flg_FileFormat is 0. It uses the same per-block settings as Mt,
        ' through I0SGsmooth and I0AverageSmooth and the scratch buffer I0_cps_Smooth_Cal.
        If Flg_FileFormat = 0 Then
            If RButSG1.Checked = True Then
                I0SGsmooth(CInt(Trim(CBSmoothPoints1.Text)), CInt(Trim(CBSmoothstep1.Text)))
            ElseIf RButAverage1.Checked = True Then
                I0AverageSmooth(CInt(Trim(CBSmoothPoints1.Text)), CInt(Trim(CBSmoothstep1.Text)))
            ElseIf RButNoSmooth1.Checked = True Then
                For f = 0 To DataPoints - 1
                    I0_cps_Smooth_Cal(f) = I0_cps(f)
                Next
            End If
            For f = 0 To DataPoints - 1
                I0_cps_Smooth_Block1(f) = I0_cps_Smooth_Cal(f)
            Next
            Array.Clear(I0_cps_Smooth_Cal, 0, DataPoints - 1)
            If CBSmoothBlock.SelectedIndex <> 0 Then
                If RButSG2.Checked = True Then
                    I0SGsmooth(CInt(Trim(CBSmoothPoints2.Text)), CInt(Trim(CBSmoothstep2.Text)))
                ElseIf RButAverage2.Checked = True Then
                    I0AverageSmooth(CInt(Trim(CBSmoothPoints2.Text)), CInt(Trim(CBSmoothstep2.Text)))
                ElseIf RButNoSmooth2.Checked = True Then
                    For f = 0 To DataPoints - 1
                        I0_cps_Smooth_Cal(f) = I0_cps(f)
                    Next
                End If

                For f = 0 To DataPoints - 1
                    I0_cps_Smooth_Block2(f) = I0_cps_Smooth_Cal(f)
                Next
                Array.Clear(I0_cps_Smooth_Cal, 0, DataPoints - 1)
                If CBSmoothBlock.SelectedIndex <> 1 Then
                    If RButSG3.Checked = True Then
                        I0SGsmooth(CInt(Trim(CBSmoothPoints3.Text)), CInt(Trim(CBSmoothstep3.Text)))
                    ElseIf RButAverage3.Checked = True Then
                        I0AverageSmooth(CInt(Trim(CBSmoothPoints3.Text)), CInt(Trim(CBSmoothstep3.Text)))
                    ElseIf RButNoSmooth3.Checked = True Then
                        For f = 0 To DataPoints - 1
                            I0_cps_Smooth_Cal(f) = I0_cps(f)
                        Next
                    End If
                    For f = 0 To DataPoints - 1
                        I0_cps_Smooth_Block3(f) = I0_cps_Smooth_Cal(f)
                    Next
                    Array.Clear(I0_cps_Smooth_Cal, 0, DataPoints - 1)
                    If CBSmoothBlock.SelectedIndex <> 2 Then
                        If RButSG4.Checked = True Then
                            I0SGsmooth(CInt(Trim(CBSmoothPoints4.Text)), CInt(Trim(CBSmoothstep4.Text)))
                        ElseIf RButAverage4.Checked = True Then
                            I0AverageSmooth(CInt(Trim(CBSmoothPoints4.Text)), CInt(Trim(CBSmoothstep4.Text)))
                        ElseIf RButNoSmooth4.Checked = True Then
                            For f = 0 To DataPoints - 1
                                I0_cps_Smooth_Cal(f) = I0_cps(f)
                            Next
                        End If

                        For f = 0 To DataPoints - 1
                            I0_cps_Smooth_Block4(f) = I0_cps_Smooth_Cal(f)
                        Next
                        Array.Clear(I0_cps_Smooth_Cal, 0, DataPoints - 1)
                    End If
                End If
            End If
        End If

        ' Raw Mt is the baseline; points outside every block's span stay unsmoothed in Mt_Smooth.
        For f = 0 To DataPoints - 1
            Mt_Smooth(f) = Mt(f)
        Next
        ' b starts at 0 and walks forward through all the blocks without resetting, so each block
        ' begins where the previous one stopped.
        Dim b As Integer
        '1. Find the Start point for block1 from Energy
        Do
            ' Finds the first point whose energy is at or above SE1. This scan has no DataPoints
            ' bound of its own.
            If SE1 <= Energy(b) Then
                Exit Do
            End If
            b = b + 1
        Loop

        '2. Change the start energy to start energy
        Do
            ' Replaces points with block 1 values until the energy reaches EE1. For example, with
            ' Energy 100, 101, 102… and SE1 = 102.5, EE1 = 105, b starts at index 3 and indices 3
            ' and 4 are replaced; the loop stops at index 5 (105).
            If EE1 <= Energy(b) Then
                Exit Do
            End If
            Mt_Smooth(b) = Mt_Smooth_Block1(b)
            b = b + 1
            ' Stops the splice once the data runs out, so an end energy above the last point
            ' doesn't index past the arrays.
            If b = DataPoints Then GoTo EndMtSplice
        Loop

        '3. Block2
        If CBSmoothBlock.SelectedIndex = 0 Then
            GoTo EndMtSplice
        End If
        ' Block 2 continues from the point where block 1 stopped, not from SE2; SE2, SE3 and SE4
        ' are not read by the splice. Continuing the example, EE2 = 108 replaces indices 5, 6 and
        ' 7 with block 2 values.
        Do
            If EE2 <= Energy(b) Then
                Exit Do
            End If
            Mt_Smooth(b) = Mt_Smooth_Block2(b)
            b = b + 1
            If b = DataPoints Then GoTo EndMtSplice
        Loop

        '4. Block3
        If CBSmoothBlock.SelectedIndex = 1 Then
            GoTo EndMtSplice
        End If
        ' Block 3 continues from where block 2 stopped, up to the first energy at or above EE3.
        Do
            If EE3 <= Energy(b) Then
                Exit Do
            End If
            Mt_Smooth(b) = Mt_Smooth_Block3(b)
            b = b + 1
            If b = DataPoints Then GoTo EndMtSplice
        Loop

        '5. Block4
        If CBSmoothBlock.SelectedIndex = 2 Then GoTo EndMtSplice

        ' Block 4 continues from where block 3 stopped, up to the first energy at or above EE4.
        Do
            If EE4 <= Energy(b) Then
                Exit Do
            End If
            Mt_Smooth(b) = Mt_Smooth_Block4(b)
            b = b + 1
            If b = DataPoints Then GoTo EndMtSplice
        Loop

' Every early GoTo from the Mt splice lands here, so the I0 section runs after a full or partial
' Mt splice alike.
EndMtSplice: 'I0
        If Flg_FileFormat = 0 Then
            For f = 0 To DataPoints - 1
                I0_cps_Smooth(f) = I0_cps(f)
            Next
            '1. Find the Start point for block1 from Energy
            b = 0
            ' Splices I0_cps_Smooth with the same energy boundaries and the same block order as
            ' Mt_Smooth, after resetting b to 0.
            Do
                If SE1 <= Energy(b) Then
                    Exit Do
                End If
                b = b + 1
            Loop

            '2. Change the start energy to start energy
            Do
                If EE1 <= Energy(b) Then
                    Exit Do
                End If
                I0_cps_Smooth(b) = I0_cps_Smooth_Block1(b)
                b = b + 1
                If b = DataPoints Then GoTo EndI0Splice
            Loop

            '3. Block2
            If CBSmoothBlock.SelectedIndex = 0 Then
                GoTo EndI0Splice
            End If

            Do
                If EE2 <= Energy(b) Then
                    Exit Do
                End If
                I0_cps_Smooth(b) = I0_cps_Smooth_Block2(b)
                b = b + 1
                If b = DataPoints Then GoTo EndI0Splice
            Loop

            '4. Block3
            If CBSmoothBlock.SelectedIndex = 1 Then
                GoTo EndI0Splice
            End If

            Do
                If EE3 <= Energy(b) Then
                    Exit Do
                End If
                I0_cps_Smooth(b) = I0_cps_Smooth_Block3(b)
                b = b + 1
                If b = DataPoints Then GoTo EndI0Splice
            Loop

            '5. Block4
            If CBSmoothBlock.SelectedIndex = 2 Then GoTo EndI0Splice
            Do
                If EE4 <= Energy(b) Then
                    Exit Do
                End If
                I0_cps_Smooth(b) = I0_cps_Smooth_Block4(b)
                b = b + 1
                If b = DataPoints Then GoTo EndI0Splice
            Loop

' Reached after the I0 splice ends, early or not. Everything below depends on I0_cps_Smooth being
' complete.
EndI0Splice: b = 0
            For f = 0 To DataPoints - 1
                ' Multiplies the count rate by each point's dwell time to get counts. For example,
                ' 2000 cps with a dwell time of 0.5 gives 1000.
                I0_Smooth(f) = I0_cps_Smooth(f) * DwellTime(f)
            Next

            '11. It
            If RButTrans.Checked = True Then
                ' With the transmission option, It is rebuilt as I0 times e raised to minus Mt.
                ' For example, Mt = 0.5 and I0 = 1000 give It ≈ 606.5.
                b = 0
                For f = 0 To DataPoints - 1
                    It_Smooth(f) = Math.Exp(Mt_Smooth(f) * -1) * I0_Smooth(f)
                Next
            Else
                b = 0
                For f = 0 To DataPoints - 1
                    ' Otherwise It is Mt times I0. For example, Mt = 0.5 and I0 = 1000 give 500.
                    It_Smooth(f) = Mt_Smooth(f) * I0_Smooth(f)
                Next
            End If
        End If

        '12. add for plot
        PlotRead_Smooth_Data()


        'smooth save condition
        SmoothedFileSaveToolStripMenuItem.Enabled = True
        ' Saving the smoothed file becomes possible only after a complete run reaches this point.
        SmoothFileSaveStripButton1.Enabled = True

        'if interpolation was finished, initialize the data
        Array.Clear(Int_Mt, 0, 8911)
        ' Interpolated arrays built from earlier data are cleared, because the smoothed data they
        ' would be based on has changed.
        Array.Clear(Int_I0_cps, 0, 8911)

        ' Interpolated-data saving and its labels stay off until interpolation is run again on the
        ' new smoothed data.
        InterpolatedFileSaveStripButton1.Enabled = False
        InterpolatedFileSaveMenuItem.Enabled = False
        LblIntDataIs.Visible = False
        LblIntSourceData.Visible = False

        'Save smooth data
        SmoothFileText = WriteSmoothCondition()
        ' The save button comes back only after WriteSmoothCondition has filled SmoothFileText, so
        ' a save always uses this run's conditions.
        ButSaveSmData.Enabled = True
    End Sub

#End Region

End Class

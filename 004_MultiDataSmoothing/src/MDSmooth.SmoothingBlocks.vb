' Reads and checks the energy ranges the user enters for smoothing, and checks one range against
' the span of the data. SetSmoothingBlock takes the block count from the CBSmoothBlock selection
' and converts that many pairs of start and end text boxes into its ByRef arguments. It then
' requires each end to be above its start. CheckSmoothingArea tests a single range against
' MinEnergy() and MaxEnergy(). Neither routine returns a result: each signals success only by
' setting its form-level flag, Flg_SetSmoothBlocks or Flg_CheckSmoothArea, to 0, and leaves the
' flag untouched on failure, so the flag is meaningful only if it holds a nonzero value before the
' call.
Partial Public Class MDSmooth
    Inherits System.Windows.Forms.Form

#Region "Functions"
    ''' <summary>
    ''' The eight ByRef energies are outputs, filled only for blocks 1 through Blocks; arguments for
    ''' higher blocks keep whatever the caller passed in. Each value is written as soon as its box
    ''' converts, so after a failure the earlier arguments already hold new values even though the
    ''' flag stays set. Each case converts every box it uses before comparing any range, so with
    ''' three blocks a bad entry in TBSmoothEd3 is reported ahead of a reversed range in block 1.
    ''' </summary>
    Private Sub SetSmoothingBlock(ByRef sE1 As Double, ByRef eE1 As Double, ByRef sE2 As Double, ByRef eE2 As Double, _
                        ByRef sE3 As Double, ByRef eE3 As Double, ByRef sE4 As Double, ByRef eE4 As Double, ByRef Blocks As Integer)

        ' The combo box index is zero-based, so index 0 gives one block and index 3 gives four.
        ' With no selection the index is -1, Blocks becomes 0 and no case below matches.
        Blocks = CBSmoothBlock.SelectedIndex + 1

        Select Case Blocks
            Case 1
                Try
                    ' Assigning the trimmed text to a Double relies on implicit string-to-Double
                    ' conversion; text that is not a number throws, and the catch shows the
                    ' message and leaves without clearing the flag.
                    sE1 = Trim(TBSmoothSt1.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    eE1 = Trim(TBSmoothEd1.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                ' Equal values fail as well: a start of 100 with an end of 100 is rejected, while
                ' 100 to 100.5 passes.
                If eE1 <= sE1 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            ' Cases 2 to 4 repeat the single-block steps for each extra pair of boxes. Blocks are
            ' checked only one at a time, never against each other, so overlapping or out-of-order
            ' blocks such as 300 to 400 followed by 100 to 200 are accepted.
            Case 2
                Try
                    sE1 = Trim(TBSmoothSt1.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    eE1 = Trim(TBSmoothEd1.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    sE2 = Trim(TBSmoothSt2.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    eE2 = Trim(TBSmoothEd2.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                ' Range checks run in block order and stop at the first failure, so only the
                ' lowest failing block is named in the message title.
                If eE1 <= sE1 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error Block 1", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If eE2 <= sE2 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error Block 2", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Case 3
                Try
                    sE1 = Trim(TBSmoothSt1.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    eE1 = Trim(TBSmoothEd1.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    sE2 = Trim(TBSmoothSt2.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    eE2 = Trim(TBSmoothEd2.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    sE3 = Trim(TBSmoothSt3.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    eE3 = Trim(TBSmoothEd3.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                If eE1 <= sE1 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error Block 1", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If eE2 <= sE2 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error Block 2", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If eE3 <= sE3 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error Block 3", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Case 4
                Try
                    sE1 = Trim(TBSmoothSt1.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    eE1 = Trim(TBSmoothEd1.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    sE2 = Trim(TBSmoothSt2.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    eE2 = Trim(TBSmoothEd2.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    sE3 = Trim(TBSmoothSt3.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    eE3 = Trim(TBSmoothEd3.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    sE4 = Trim(TBSmoothSt4.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                Try
                    eE4 = Trim(TBSmoothEd4.Text)
                Catch ex As Exception
                    MessageBox.Show("Input Energy", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End Try
                If eE1 <= sE1 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error Block 1", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If eE2 <= sE2 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error Block 2", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If eE3 <= sE3 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error Block 3", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If eE4 <= sE4 Then
                    MessageBox.Show("Start Energy should be lower than End Energy", "Error Block 4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
        End Select
        ' Reached only when every conversion and comparison for the selected blocks succeeded, or
        ' when no case matched.
        Flg_SetSmoothBlocks = 0
    End Sub

    ''' <summary>
    ''' Accepts the range when it overlaps the span from MinEnergy() to MaxEnergy(). Touching an
    ''' edge does not count: with data from 100 to 200, a range of 50 to 100 or 200 to 250 is
    ''' rejected, and 50 to 101 is accepted. MinE is not compared with MaxE here.
    ''' </summary>
    Private Sub CheckSmoothingArea(ByVal MinE As Double, ByVal MaxE As Double)

        ' MinEnergy() and MaxEnergy() are evaluated at the time of the call, so the test uses
        ' whatever span they report then. A range ending at or below the lower edge leaves without
        ' clearing the flag.
        If MaxE <= MinEnergy() Then
            Exit Sub
        ElseIf MinE >= MaxEnergy() Then
            ' Reached when the range starts at or above the upper edge, for example 205 to 300
            ' with data ending at 200.
            Exit Sub
        End If

        ' Clearing the flag is the only output, and the range is not clipped to the data, so a
        ' partial overlap such as 150 to 300 for data from 100 to 200 still passes.
        Flg_CheckSmoothArea = 0
    End Sub

#End Region

End Class

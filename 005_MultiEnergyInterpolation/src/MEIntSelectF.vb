''' <summary>
''' Dialog that shows input and output file format, detection mode, angle choice, absorbing atom,
''' edge and a constant, all held in variables outside the form, and lets the user change them. Load
''' copies each stored value into a radio button or combo box. Setting a button there can fire the
''' CheckedChanged handlers below, so the enabled state of the controls matches the restored choice.
''' Those handlers keep the output format consistent with the input format. Only the Set button
''' writes values back; Cancel changes nothing.
''' </summary>
Public Class MEIntSelectF

    Private Sub MEIntSelectF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A flag value outside the listed cases falls back to the same button as case 1, so a
        ' value such as 5 checks the Rex input button.
        Select Case Flg_FileFormat
            Case 0
                RButSelectPFInputFormat.Checked = True
            Case 1
                RButSelectRexInputFormat.Checked = True
            Case 2
                RButSelectMtInputFormat.Checked = True
            Case Else
                RButSelectRexInputFormat.Checked = True
        End Select

        ' Output is restored after input. The input handlers may already have moved or disabled
        ' output buttons, and the Rex output handler then enables the atom and edge boxes
        ' according to the restored input choice.
        Select Case Flg_SaveFileFormat
            Case 0
                RButSelectPFOutputFormat.Checked = True
            Case 1
                RButSelectRexOutputFormat.Checked = True
            Case 2
                RButSelectMtOutPutFormat.Checked = True
            Case Else
                RButSelectRexOutputFormat.Checked = True
        End Select

        Select Case Flg_DetectionMode
            Case 0
                RButTrans.Checked = True
            Case 1
                RButFluo.Checked = True
            Case Else
                RButTrans.Checked = True
        End Select

        Select Case Flg_Angle
            Case 0
                RButAngleObs.Checked = True
            Case 1
                RButAngleCalc.Checked = True
            Case Else
                RButAngleObs.Checked = True
        End Select

        ' An empty atom name selects a default entry at index 25; otherwise the stored name is
        ' trimmed and shown.
        If Len(AbsAtom) = 0 Then
            CBAbsAtom.SelectedIndex = 25
        Else
            CBAbsAtom.Text = Trim(AbsAtom)
        End If

        If Len(AbsEdge) = 0 Then
            CBEdge.SelectedIndex = 0
        Else
            CBEdge.Text = Trim(AbsEdge)
        End If

        ' Only an exact match with 12398.1 selects index 1. Any other value, including 12398.52,
        ' shows index 0, which ButSet maps back to 12398.52.
        If EAfactor = 12398.1 Then
            CBEtoAConstant.SelectedIndex = 1
        Else
            CBEtoAConstant.SelectedIndex = 0
        End If

    End Sub

    Private Sub ButCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub ButSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButSet.Click

        ' If no button in a group is checked, the flag keeps its previous value.
        If RButSelectPFInputFormat.Checked = True Then
            Flg_FileFormat = 0
        ElseIf RButSelectRexInputFormat.Checked = True Then
            Flg_FileFormat = 1
        ElseIf RButSelectMtInputFormat.Checked = True Then
            Flg_FileFormat = 2
        End If

        If RButSelectPFOutputFormat.Checked = True Then
            Flg_SaveFileFormat = 0
        ElseIf RButSelectRexOutputFormat.Checked = True Then
            Flg_SaveFileFormat = 1
        ElseIf RButSelectMtOutPutFormat.Checked = True Then
            Flg_SaveFileFormat = 2
        End If

        ' Detection mode, angle and constant are stored only for input format 0; for other input
        ' formats these variables keep what they held before.
        If Flg_FileFormat = 0 Then

            If RButTrans.Checked = True Then
                Flg_DetectionMode = 0
            ElseIf RButFluo.Checked = True Then
                Flg_DetectionMode = 1
            End If

            If RButAngleObs.Checked = True Then
                Flg_Angle = 0
            ElseIf RButAngleCalc.Checked = True Then
                Flg_Angle = 1
            End If

            If CBEtoAConstant.SelectedIndex = 1 Then
                EAfactor = 12398.1
            Else
                EAfactor = 12398.52
            End If

            ' Atom and edge are saved only for format 0 input with format 1 output, the same
            ' combination in which the handlers enable CBAbsAtom and CBEdge.
            If Flg_SaveFileFormat = 1 Then
                AbsAtom = Trim(CBAbsAtom.Text)
                AbsEdge = Trim(CBEdge.Text)
            End If

        End If

        ' The caller can tell OK from Cancel through DialogResult; only this path changes any
        ' stored value.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Mt input allows only Mt output, so any other output choice is moved to Mt before the other
    ''' output buttons are disabled.
    ''' </summary>
    Private Sub RButSelectMtInputFormat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RButSelectMtInputFormat.CheckedChanged
        If RButSelectMtInputFormat.Checked = True Then
            If RButSelectPFOutputFormat.Checked = True Then
                RButSelectMtOutPutFormat.Checked = True
            End If
            If RButSelectRexOutputFormat.Checked = True Then
                RButSelectMtOutPutFormat.Checked = True
            End If

            RButSelectPFOutputFormat.Enabled = False
            RButSelectRexOutputFormat.Enabled = False
            RButSelectMtOutPutFormat.Enabled = True

            GBFileConvert.Enabled = False
            OptionToolStripMenuItem.Enabled = False

        ElseIf RButSelectMtInputFormat.Checked = False Then

            ' The unchecked branch re-enables everything, so the disabling done by the newly
            ' checked input's handler holds only if that handler runs after this one.
            RButSelectPFOutputFormat.Enabled = True
            RButSelectRexOutputFormat.Enabled = True
            RButSelectMtOutPutFormat.Enabled = True

            GBFileConvert.Enabled = True
            OptionToolStripMenuItem.Enabled = True

        End If
    End Sub
    ''' <summary>
    ''' Rex input cannot pair with format 0 output, so that choice is moved to Rex output before the
    ''' format 0 output button is disabled.
    ''' </summary>
    Private Sub RButSelectRexInputFormat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RButSelectRexInputFormat.CheckedChanged
        If RButSelectRexInputFormat.Checked = True Then
            If RButSelectPFOutputFormat.Checked = True Then
                RButSelectRexOutputFormat.Checked = True
            End If

            RButSelectPFOutputFormat.Enabled = False
            RButSelectRexOutputFormat.Enabled = True
            RButSelectMtOutPutFormat.Enabled = True

            GBFileConvert.Enabled = False
            OptionToolStripMenuItem.Enabled = False

        ElseIf RButSelectRexInputFormat.Checked = False Then

            RButSelectPFOutputFormat.Enabled = True
            RButSelectRexOutputFormat.Enabled = True
            RButSelectMtOutPutFormat.Enabled = True

            GBFileConvert.Enabled = True
            OptionToolStripMenuItem.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Format 0 input enables every output, the conversion group and the option menu; the atom and
    ''' edge boxes follow the Rex output choice.
    ''' </summary>
    Private Sub RButSelectPFInputFormat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RButSelectPFInputFormat.CheckedChanged
        If RButSelectPFInputFormat.Checked = True Then
            RButSelectPFOutputFormat.Enabled = True
            RButSelectRexOutputFormat.Enabled = True
            RButSelectMtOutPutFormat.Enabled = True
            GBFileConvert.Enabled = True
            OptionToolStripMenuItem.Enabled = True

            If RButSelectRexOutputFormat.Checked = False Then
                CBAbsAtom.Enabled = False
                CBEdge.Enabled = False
            ElseIf RButSelectRexOutputFormat.Checked = True Then
                CBAbsAtom.Enabled = True
                CBEdge.Enabled = True
            End If

        ElseIf RButSelectPFInputFormat.Checked = False Then
            ' Only the format 0 output button is disabled here; the handler of the newly checked
            ' input sets the other output buttons.
            RButSelectPFOutputFormat.Enabled = False
            GBFileConvert.Enabled = False
            OptionToolStripMenuItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Together with the format 0 input handler, this keeps the atom and edge boxes enabled exactly
    ''' when format 0 input and Rex output are both chosen.
    ''' </summary>
    Private Sub RButSelectRexOutputFormat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RButSelectRexOutputFormat.CheckedChanged
        If RButSelectRexOutputFormat.Checked = True Then
            If RButSelectPFInputFormat.Checked = True Then
                CBAbsAtom.Enabled = True
                CBEdge.Enabled = True
            End If
        ElseIf RButSelectRexOutputFormat.Checked = False Then
            If RButSelectPFInputFormat.Checked = True Then
                CBAbsAtom.Enabled = False
                CBEdge.Enabled = False
            End If
        End If
    End Sub

End Class

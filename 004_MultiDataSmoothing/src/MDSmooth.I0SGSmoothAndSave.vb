' Smooths the I0 count array with a Savitzky-Golay filter of selectable width. It also writes
' smoothed results as text in three layouts: a PF-style .qd file (next to the input or in
' SaveFilePath), an .ex3 table and a bare .mt table. Each save routine follows the same order:
' build SaveName from the input name, the input format flag and Identifier; stop with Flg_SaveData
' = 2 if the file exists and Flg_OverWrite is 0; open a FreeFile handle for output; write; set
' Flg_SaveData to 0; close. The PF writers clear PF_Header after use and the .ex3 writer empties
' Ex3_Header, so those headers must be filled again before the next save.
Imports System.IO

Partial Public Class MDSmooth
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the first DataPoints values of I0_cps into I0_cps_Smooth_Cal, then runs Steps passes
    ''' of a symmetric Savitzky-Golay convolution whose half-width is Points, so the window holds
    ''' 2*Points+1 samples (Points = 2 gives 5, Points = 12 gives 25). Only indices Points to
    ''' DataPoints-Points-1 are filtered, so the first and last Points samples keep their raw
    ''' values. A Points value outside 2..12, a Steps of 0, or a DataPoints of 2*Points or fewer
    ''' leaves the output equal to the input.
    ''' </summary>
    Private Sub I0SGsmooth(ByVal Points As Integer, ByVal Steps As Integer)

        ' Working copy that each pass reads from; its upper bound of 8911 means DataPoints must
        ' not exceed 8912, or the copy loop below runs out of range.
        Dim Sub_X(8911) As Double
        Dim i As Integer
        Dim j As Integer

        ' Evaluate data points
        For i = 0 To DataPoints - 1
            Sub_X(i) = I0_cps(i)
            ' Seeding the output with the raw data is what keeps the edge samples in place, since
            ' the convolution loops never write them.
            I0_cps_Smooth_Cal(i) = I0_cps(i)
        Next

        ' Points selects the window half-width; only the values 2 to 12 have a branch.
        Select Case Points

            ' Every branch has the same shape. The weighted sum reads only Sub_X, so points
            ' already smoothed in a pass do not feed later points of that same pass, and the copy
            ' back into Sub_X makes the next pass filter this pass's output. The weights add up to
            ' the divisor, so a flat signal passes unchanged: here 2*(-3) + 2*12 + 17 = 35.
            Case 2

                ' Five points Savitzky-Golay smoothing
                For j = 0 To Steps - 1

                    ' These bounds keep i-Points and i+Points inside 0..DataPoints-1; for example,
                    ' DataPoints = 100 with Points = 2 filters indices 2 to 97.
                    For i = Points To (DataPoints - Points) - 1
                        I0_cps_Smooth_Cal(i) = (((-3 * (Sub_X(i - 2) + Sub_X(i + 2))) + _
                                              (12 * (Sub_X(i - 1) + Sub_X(i + 1))) + _
                                              (17 * Sub_X(i))) / 35)
                    Next

                    ' Copy back so the next pass reads this pass's result instead of the raw data.
                    For i = 0 To DataPoints - 1
                        Sub_X(i) = I0_cps_Smooth_Cal(i)
                    Next
                Next

                Array.Clear(Sub_X, 0, 8911)


            Case 3

                ' Seven-Points Savitzky-Golay smoothing
                For j = 0 To Steps - 1

                    For i = Points To (DataPoints - Points) - 1
                        ' Weight check: 2*(-2 + 3 + 6) + 7 = 21, matching the divisor.
                        I0_cps_Smooth_Cal(i) = (((-2 * (Sub_X(i - 3) + Sub_X(i + 3))) + _
                                    (3 * (Sub_X(i - 2) + Sub_X(i + 2))) + _
                                    (6 * (Sub_X(i - 1) + Sub_X(i + 1))) + _
                                    (7 * Sub_X(i))) / 21)
                    Next

                    For i = 0 To DataPoints - 1
                        Sub_X(i) = I0_cps_Smooth_Cal(i)
                    Next
                Next

                Array.Clear(Sub_X, 0, 8911)


            Case 4

                ' Nine-Points Savitzky-Golay smoothing
                For j = 0 To Steps - 1

                    For i = Points To (DataPoints - Points) - 1
                        ' Weight check: 2*(-21 + 14 + 39 + 54) + 59 = 231.
                        I0_cps_Smooth_Cal(i) = (((-21 * (Sub_X(i - 4) + Sub_X(i + 4))) + _
                                                (14 * (Sub_X(i - 3) + Sub_X(i + 3))) + _
                                                (39 * (Sub_X(i - 2) + Sub_X(i + 2))) + _
                                                (54 * (Sub_X(i - 1) + Sub_X(i + 1))) + _
                                                (59 * Sub_X(i))) / 231)
                    Next

                    For i = 0 To DataPoints - 1
                        Sub_X(i) = I0_cps_Smooth_Cal(i)
                    Next
                Next
                Array.Clear(Sub_X, 0, 8911)


            Case 5

                ' Eleven-Points Savitzky-Golay smoothing
                For j = 0 To Steps - 1

                    For i = Points To (DataPoints - Points) - 1
                        ' Weight check: 2*(-36 + 9 + 44 + 69 + 84) + 89 = 429.
                        I0_cps_Smooth_Cal(i) = (((-36 * (Sub_X(i - 5) + Sub_X(i + 5))) + _
                                                (9 * (Sub_X(i - 4) + Sub_X(i + 4))) + _
                                                (44 * (Sub_X(i - 3) + Sub_X(i + 3))) + _
                                                (69 * (Sub_X(i - 2) + Sub_X(i + 2))) + _
                                                (84 * (Sub_X(i - 1) + Sub_X(i + 1))) + _
                                                (89 * Sub_X(i))) / 429)
                    Next

                    For i = 0 To DataPoints - 1
                        Sub_X(i) = I0_cps_Smooth_Cal(i)
                    Next
                Next
                Array.Clear(Sub_X, 0, 8911)

            Case 6

                ' Thirteen-Points Savitzky-Golay smoothing
                For j = 0 To Steps - 1

                    For i = Points To (DataPoints - Points) - 1
                        ' The zero weight at distance 5 belongs to this 13-point set; 2*(-11 + 0 +
                        ' 9 + 16 + 21 + 24) + 25 = 143.
                        I0_cps_Smooth_Cal(i) = (((-11 * (Sub_X(i - 6) + Sub_X(i + 6))) + _
                                                ((0) * (Sub_X(i - 5) + Sub_X(i + 5))) + _
                                                (9 * (Sub_X(i - 4) + Sub_X(i + 4))) + _
                                                (16 * (Sub_X(i - 3) + Sub_X(i + 3))) + _
                                                (21 * (Sub_X(i - 2) + Sub_X(i + 2))) + _
                                                (24 * (Sub_X(i - 1) + Sub_X(i + 1))) + _
                                                (25 * Sub_X(i))) / 143)
                    Next

                    For i = 0 To DataPoints - 1
                        Sub_X(i) = I0_cps_Smooth_Cal(i)
                    Next
                Next
                Array.Clear(Sub_X, 0, 8911)


            Case 7

                '  Fifteen-Points Savitzky-Golay smoothing
                For j = 0 To Steps - 1

                    For i = Points To (DataPoints - Points) - 1
                        ' Weight check: 2*(-78 - 13 + 42 + 87 + 122 + 147 + 162) + 167 = 1105.
                        I0_cps_Smooth_Cal(i) = (((-78 * (Sub_X(i - 7) + Sub_X(i + 7))) + _
                                                (-13 * (Sub_X(i - 6) + Sub_X(i + 6))) + _
                                                (42 * (Sub_X(i - 5) + Sub_X(i + 5))) + _
                                                (87 * (Sub_X(i - 4) + Sub_X(i + 4))) + _
                                                (122 * (Sub_X(i - 3) + Sub_X(i + 3))) + _
                                                (147 * (Sub_X(i - 2) + Sub_X(i + 2))) + _
                                                (162 * (Sub_X(i - 1) + Sub_X(i + 1))) + _
                                                (167 * Sub_X(i))) / 1105)
                    Next

                    For i = 0 To DataPoints - 1
                        Sub_X(i) = I0_cps_Smooth_Cal(i)
                    Next
                Next
                Array.Clear(Sub_X, 0, 8911)


            Case 8

                ' Seventeen-Points Savitzky-Golay smoothing
                For j = 0 To Steps - 1

                    For i = Points To (DataPoints - Points) - 1
                        ' Weight check: 2*(-21 - 6 + 7 + 18 + 27 + 34 + 39 + 42) + 43 = 323.
                        I0_cps_Smooth_Cal(i) = (((-21 * (Sub_X(i - 8) + Sub_X(i + 8))) + _
                                                (-6 * (Sub_X(i - 7) + Sub_X(i + 7))) + _
                                                (7 * (Sub_X(i - 6) + Sub_X(i + 6))) + _
                                                (18 * (Sub_X(i - 5) + Sub_X(i + 5))) + _
                                                (27 * (Sub_X(i - 4) + Sub_X(i + 4))) + _
                                                (34 * (Sub_X(i - 3) + Sub_X(i + 3))) + _
                                                (39 * (Sub_X(i - 2) + Sub_X(i + 2))) + _
                                                (42 * (Sub_X(i - 1) + Sub_X(i + 1))) + _
                                                (43 * Sub_X(i))) / 323)
                    Next

                    For i = 0 To DataPoints - 1
                        Sub_X(i) = I0_cps_Smooth_Cal(i)
                    Next
                Next
                Array.Clear(Sub_X, 0, 8911)


            Case 9

                ' Nineteen-Points Savitzky-Golay smoothing
                For j = 0 To Steps - 1

                    For i = Points To (DataPoints - Points) - 1
                        ' Weight check: the half-sum of the outer weights is 996, and 2*996 + 269
                        ' = 2261.
                        I0_cps_Smooth_Cal(i) = (((-136 * (Sub_X(i - 9) + Sub_X(i + 9))) + _
                                                (-51 * (Sub_X(i - 8) + Sub_X(i + 8))) + _
                                                (24 * (Sub_X(i - 7) + Sub_X(i + 7))) + _
                                                (89 * (Sub_X(i - 6) + Sub_X(i + 6))) + _
                                                (144 * (Sub_X(i - 5) + Sub_X(i + 5))) + _
                                                (189 * (Sub_X(i - 4) + Sub_X(i + 4))) + _
                                                (224 * (Sub_X(i - 3) + Sub_X(i + 3))) + _
                                                (249 * (Sub_X(i - 2) + Sub_X(i + 2))) + _
                                                (264 * (Sub_X(i - 1) + Sub_X(i + 1))) + _
                                                (269 * Sub_X(i))) / 2261)
                    Next

                    For i = 0 To DataPoints - 1
                        Sub_X(i) = I0_cps_Smooth_Cal(i)
                    Next
                Next
                Array.Clear(Sub_X, 0, 8911)


            Case 10

                ' Twentyone-Points Savitzky-Golay smoothing
                For j = 0 To Steps - 1

                    For i = Points To (DataPoints - Points) - 1
                        ' Weight check: the half-sum of the outer weights is 1365, and 2*1365 +
                        ' 329 = 3059.
                        I0_cps_Smooth_Cal(i) = (((-171 * (Sub_X(i - 10) + Sub_X(i + 10))) + _
                                                (-76 * (Sub_X(i - 9) + Sub_X(i + 9))) + _
                                                (9 * (Sub_X(i - 8) + Sub_X(i + 8))) + _
                                                (84 * (Sub_X(i - 7) + Sub_X(i + 7))) + _
                                                (149 * (Sub_X(i - 6) + Sub_X(i + 6))) + _
                                                (204 * (Sub_X(i - 5) + Sub_X(i + 5))) + _
                                                (249 * (Sub_X(i - 4) + Sub_X(i + 4))) + _
                                                (284 * (Sub_X(i - 3) + Sub_X(i + 3))) + _
                                                (309 * (Sub_X(i - 2) + Sub_X(i + 2))) + _
                                                (324 * (Sub_X(i - 1) + Sub_X(i + 1))) + _
                                                (329 * Sub_X(i))) / 3059)
                    Next

                    For i = 0 To DataPoints - 1
                        Sub_X(i) = I0_cps_Smooth_Cal(i)
                    Next
                Next
                Array.Clear(Sub_X, 0, 8911)


            Case 11

                ' Twentythree-Points Savitzky-Golay smoothing
                For j = 0 To Steps - 1

                    For i = Points To (DataPoints - Points) - 1
                        ' Weight check: the half-sum of the outer weights is 363, and 2*363 + 79 =
                        ' 805.
                        I0_cps_Smooth_Cal(i) = (((-42 * (Sub_X(i - 11) + Sub_X(i + 11))) + _
                                                (-21 * (Sub_X(i - 10) + Sub_X(i + 10))) + _
                                                (-2 * (Sub_X(i - 9) + Sub_X(i + 9))) + _
                                                (15 * (Sub_X(i - 8) + Sub_X(i + 8))) + _
                                                (30 * (Sub_X(i - 7) + Sub_X(i + 7))) + _
                                                (43 * (Sub_X(i - 6) + Sub_X(i + 6))) + _
                                                (54 * (Sub_X(i - 5) + Sub_X(i + 5))) + _
                                                (63 * (Sub_X(i - 4) + Sub_X(i + 4))) + _
                                                (70 * (Sub_X(i - 3) + Sub_X(i + 3))) + _
                                                (75 * (Sub_X(i - 2) + Sub_X(i + 2))) + _
                                                (78 * (Sub_X(i - 1) + Sub_X(i + 1))) + _
                                                (79 * Sub_X(i))) / 805)
                    Next

                    For i = 0 To DataPoints - 1
                        Sub_X(i) = I0_cps_Smooth_Cal(i)
                    Next
                Next
                Array.Clear(Sub_X, 0, 8911)


            Case 12

                ' Twentyfive-Points Savitzky-Golay smoothing
                For j = 0 To Steps - 1

                    For i = Points To (DataPoints - Points) - 1
                        ' Weight check: the half-sum of the outer weights is 2354, and 2*2354 +
                        ' 467 = 5175.
                        I0_cps_Smooth_Cal(i) = (((-253 * (Sub_X(i - 12) + Sub_X(i + 12))) + _
                                                (-138 * (Sub_X(i - 11) + Sub_X(i + 11))) + _
                                                (-33 * (Sub_X(i - 10) + Sub_X(i + 10))) + _
                                                (62 * (Sub_X(i - 9) + Sub_X(i + 9))) + _
                                                (147 * (Sub_X(i - 8) + Sub_X(i + 8))) + _
                                                (222 * (Sub_X(i - 7) + Sub_X(i + 7))) + _
                                                (287 * (Sub_X(i - 6) + Sub_X(i + 6))) + _
                                                (342 * (Sub_X(i - 5) + Sub_X(i + 5))) + _
                                                (387 * (Sub_X(i - 4) + Sub_X(i + 4))) + _
                                                (422 * (Sub_X(i - 3) + Sub_X(i + 3))) + _
                                                (447 * (Sub_X(i - 2) + Sub_X(i + 2))) + _
                                                (462 * (Sub_X(i - 1) + Sub_X(i + 1))) + _
                                                (467 * Sub_X(i))) / 5175)
                    Next

                    For i = 0 To DataPoints - 1
                        Sub_X(i) = I0_cps_Smooth_Cal(i)
                    Next
                Next
                Array.Clear(Sub_X, 0, 8911)


        End Select

    End Sub

    ''' <summary>
    ''' Writes the smoothed data as a PF-style .qd file beside the input, and only when
    ''' PublicVariable.Flg_FileFormat is 0; for any other format, SaveName and Flg_SaveData are left
    ''' untouched. The header comes from PF_Header, with entry 5 relabelled to match the detection
    ''' mode, followed by the text CreatPfFormatData builds. Flg_SaveData ends as 0 after a write,
    ''' or 2 when an existing file would be overwritten.
    ''' </summary>
    Private Sub SavePfFormat(ByVal name As String, ByVal Points As Integer, _
                             ByVal Flg As Integer, ByRef SaveName As String)

        Dim PfFile As Integer
        Dim Data As String
        Dim Ch As String
        Dim i As Integer

        Select Case PublicVariable.Flg_FileFormat

            Case 0     'PF Format

                Select Case Flg
                    Case 0
                        ' Flg 0 treats the last three characters as the extension and replaces
                        ' them: "run.qd" with Identifier "s5" becomes "run_s5.qd".
                        SaveName = (Microsoft.VisualBasic.Mid(name, 1, Microsoft.VisualBasic.Len(name) - 3)) & _
                        "_" & Microsoft.VisualBasic.Trim(Identifier) & ".qd"
                    Case 1
                        ' Scans backwards for whichever comes last, a directory separator or a
                        ' dot, to decide whether the file name has an extension. If neither
                        ' occurs, no branch fires and SaveName keeps the value passed in.
                        For i = Microsoft.VisualBasic.Len(name) To 1 Step -1
                            Ch = Microsoft.VisualBasic.Mid(name, i, 1)
                            If Ch = IO.Path.DirectorySeparatorChar Then
                                ' A separator reached before any dot means the file name has no
                                ' extension, so the suffix is appended to the whole path:
                                ' "dir\run" becomes "dir\run_s5.qd".
                                SaveName = name & "_" & Microsoft.VisualBasic.Trim(Identifier) & ".qd"
                                Exit For
                            ElseIf Ch = "." Then
                                ' A .qd input keeps only its stem. Any other extension is folded
                                ' into the name: Replace with a start position returns only the
                                ' text from that position on, with dots turned into underscores.
                                ' So "run.dat" (dot at 4) gives "run" & "_dat" & "_s5.qd" =
                                ' "run_dat_s5.qd".
                                If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(name), 3) = ".qd" Then
                                    SaveName = Microsoft.VisualBasic.Mid(name, 1, i - 1) & _
                                    "_" & Microsoft.VisualBasic.Trim(Identifier) & ".qd"
                                    Exit For
                                Else : SaveName = Microsoft.VisualBasic.Mid(name, 1, i - 1) & _
                                            Microsoft.VisualBasic.Replace(name, ".", "_", i, -1) & "_" & _
                                            Microsoft.VisualBasic.Trim(Identifier) & ".qd"
                                    Exit For
                                End If
                            End If
                        Next

                End Select

                ' An existing file is not replaced unless Flg_OverWrite is nonzero, and 2 in
                ' Flg_SaveData reports the refusal. FileClose with no argument closes every file
                ' opened through FileOpen.
                If (Flg_OverWrite = 0) AndAlso File.Exists(SaveName) = True Then
                    Flg_SaveData = 2
                    FileClose()
                    Exit Sub
                End If

                ' FreeFile supplies an unused file number; OpenMode.Output creates the file or
                ' truncates an existing one.
                PfFile = FreeFile()
                Try
                    FileOpen(PfFile, SaveName, OpenMode.Output)
                Catch ex As Exception
                    ' An open failure returns at once, leaving Flg_SaveData as it was and
                    ' PF_Header still filled.
                    Exit Sub
                End Try

                'Save Header info
                For i = 0 To 4
                    ' Header entries 0 to 4 are copied as read. Entry 5 is then rebuilt: LSet
                    ' keeps its first 11 characters (padding if shorter), Mid keeps everything
                    ' from character 28 on, and characters 12 to 27 become a 16-character label
                    ' for detection mode 0 or 1. Any other mode writes entry 5 unchanged.
                    PrintLine(PfFile, PF_Header(i))
                Next


                'Transmission(2) | Fluorescence(3) | Other(9)
                If PublicVariable.Flg_DetectionMode = 0 Then
                    'Transmission(2)
                    PrintLine(PfFile, LSet(PF_Header(5), 11) & "Transmission( 2)" & _
                              Microsoft.VisualBasic.Mid(PF_Header(5), 28))
                ElseIf PublicVariable.Flg_DetectionMode = 1 Then
                    'Fluorescence(3)
                    PrintLine(PfFile, LSet(PF_Header(5), 11) & "Fluorescence( 3)" & _
                              Microsoft.VisualBasic.Mid(PF_Header(5), 28))
                Else
                    'OtherEx.
                    PrintLine(PfFile, PF_Header(5))
                End If

                'Header End
                For i = 6 To (PF_Header_Line - 1)
                    ' The remaining entries run up to PF_Header_Line - 1; the same value serves as
                    ' the entry count in the clear below.
                    PrintLine(PfFile, PF_Header(i))
                Next

                'Create Smooth Data
                CreatPfFormatData(Data)
                ' The data body is the Data text, written after CreatPfFormatData has been called
                ' with it.
                PrintLine(PfFile, Data)

                'Close and Initialize
                Array.Clear(PF_Header, 0, PF_Header_Line)
                Data = ""
                ' PF_Header has just been cleared, so the next PF save needs the header loaded
                ' again; 0 here reports a completed write.
                Flg_SaveData = 0

                FileClose()

        End Select

    End Sub

    ''' <summary>
    ''' Writes energy and smoothed Mt as an .ex3 table. Here Points is the number of rows, so Energy
    ''' and Mt_Smooth need that many entries. For the Mt format (2) nothing is written and
    ''' Flg_SaveData keeps its previous value.
    ''' </summary>
    Private Sub SaveExData(ByVal name As String, ByVal Points As Integer, _
                           ByVal Flg As Integer, ByRef SaveName As String)

        Dim Ex3File As Integer
        Dim Ch As String
        Dim i As Integer

        ' A format value other than 0, 1 or 2 leaves SaveName as passed in, and the method still
        ' writes to that name.
        Select Case PublicVariable.Flg_FileFormat

            Case 0     'PF Format

                Select Case Flg
                    Case 0
                        ' Same naming rules as the .qd writer, with the .ex3 extension instead.
                        SaveName = (Microsoft.VisualBasic.Mid(name, 1, Microsoft.VisualBasic.Len(name) - 3)) & _
                        "_" & Microsoft.VisualBasic.Trim(Identifier) & ".ex3"
                    Case 1
                        For i = Microsoft.VisualBasic.Len(name) To 1 Step -1
                            Ch = Microsoft.VisualBasic.Mid(name, i, 1)
                            If Ch = IO.Path.DirectorySeparatorChar Then
                                SaveName = name & "_" & Microsoft.VisualBasic.Trim(Identifier) & ".ex3"
                                Exit For
                            ElseIf Ch = "." Then
                                If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(name), 3) = ".qd" Then
                                    SaveName = Microsoft.VisualBasic.Mid(name, 1, i - 1) & _
                                    "_" & Microsoft.VisualBasic.Trim(Identifier) & ".ex3"
                                    Exit For
                                Else : SaveName = Microsoft.VisualBasic.Mid(name, 1, i - 1) & _
                                            Microsoft.VisualBasic.Replace(name, ".", "_", i, -1) & "_" & _
                                            Microsoft.VisualBasic.Trim(Identifier) & ".ex3"
                                    Exit For
                                End If
                            End If
                        Next
                End Select


            Case 1    'Ex3 Format

                ' An .ex3 input loses its last four characters, so "run.ex3" becomes "run_s5.ex3".
                SaveName = (Microsoft.VisualBasic.Mid(name, 1, Microsoft.VisualBasic.Len(name) - 4)) & _
                    "_" & Microsoft.VisualBasic.Trim(Identifier) & ".ex3"

            Case 2   'Mt Format
                Exit Sub

        End Select

        If (Flg_OverWrite = 0) AndAlso File.Exists(SaveName) = True Then
            Flg_SaveData = 2
            FileClose()
            Exit Sub
        End If


        Ex3File = FreeFile()
        Try
            FileOpen(Ex3File, SaveName, OpenMode.Output)
        Catch ex As Exception
            Exit Sub
        End Try

        'Header info
        Print(Ex3File, Ex3_Header)
        ' Print writes Ex3_Header without a line end, so this empty PrintLine terminates it.
        PrintLine(Ex3File)

        'Smoothed data
        For i = 0 To (Points - 1)
            ' The # placeholders make integer digits optional, so 8979.5 prints as "8979.50000000"
            ' and 0.5 as ".50000000". TAB(17) starts the Mt column at character 17; if the Energy
            ' text already reaches past that column, Print moves to column 17 of the next line.
            PrintLine(Ex3File, Format(Energy(i), "######.00000000"), TAB(17), _
                      Format(Mt_Smooth(i), "0.00000000"))
        Next

        PrintLine(Ex3File)
        ' A blank line, then "[EX_END]", closes the table.
        PrintLine(Ex3File, "[EX_END]")
        'Initialize Ch
        Ex3_Header = ""
        ' Ex3_Header is emptied, so it must be set again before the next .ex3 save.
        Flg_SaveData = 0

        FileClose()
    End Sub

    ''' <summary>
    ''' Writes the smoothed Mt against Energy, with no header or end marker. Names follow the same
    ''' rules as SaveExData but end in ".mt".
    ''' </summary>
    Private Sub SaveMtFile(ByVal Name As String, ByVal Points As Integer, _
                           ByVal Flg As Integer, ByRef SaveName As String)
        Dim MtFile As Integer
        Dim Ch As String
        Dim i As Integer


        ' Unlike SaveExData, every one of the three input formats produces an .mt name here.
        Select Case PublicVariable.Flg_FileFormat

            Case 0  'PF Format

                Select Case Flg
                    Case 0
                        SaveName = (Microsoft.VisualBasic.Mid(Name, 1, Microsoft.VisualBasic.Len(Name) - 3)) & _
                        "_" & Microsoft.VisualBasic.Trim(Identifier) & ".mt"
                    Case 1
                        For i = Microsoft.VisualBasic.Len(Name) To 1 Step -1
                            Ch = Microsoft.VisualBasic.Mid(Name, i, 1)
                            If Ch = IO.Path.DirectorySeparatorChar Then
                                SaveName = Name & "_" & Microsoft.VisualBasic.Trim(Identifier) & ".mt"
                                Exit For
                            ElseIf Ch = "." Then
                                If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(Name), 3) = ".qd" Then
                                    SaveName = Microsoft.VisualBasic.Mid(Name, 1, i - 1) & _
                                    "_" & Microsoft.VisualBasic.Trim(Identifier) & ".mt"
                                    Exit For
                                Else : SaveName = Microsoft.VisualBasic.Mid(Name, 1, i - 1) & _
                                            Microsoft.VisualBasic.Replace(Name, ".", "_", i, -1) & "_" & _
                                            Microsoft.VisualBasic.Trim(Identifier) & ".mt"
                                    Exit For
                                End If
                            End If
                        Next
                End Select


            Case 1   'Ex3 Format

                ' An .ex3 input loses its last four characters: "run.ex3" becomes "run_s5.mt".
                SaveName = (Microsoft.VisualBasic.Mid(Name, 1, Microsoft.VisualBasic.Len(Name) - 4)) & _
                    "_" & Microsoft.VisualBasic.Trim(Identifier) & ".mt"

            Case 2   'Mt Format
                ' An .mt input has its last three characters replaced: "run.mt" becomes
                ' "run_s5.mt".
                SaveName = (Microsoft.VisualBasic.Mid(Name, 1, Microsoft.VisualBasic.Len(Name) - 3)) & "_" & Microsoft.VisualBasic.Trim(Identifier) & ".mt"

        End Select

        If (Flg_OverWrite = 0) AndAlso File.Exists(SaveName) = True Then
            Flg_SaveData = 2
            FileClose()
            Exit Sub
        End If

        MtFile = FreeFile()
        Try
            FileOpen(MtFile, SaveName, OpenMode.Output)
        Catch ex As Exception
            Exit Sub
        End Try

        'Mt
        For i = 0 To (Points - 1)
            ' Rows use the same column layout as the .ex3 body, without a header or end marker.
            PrintLine(MtFile, Format(Energy(i), "######.00000000"), TAB(17), _
                Format(Mt_Smooth(i), "0.00000000"))
        Next

        ' Flg_SaveData becomes 0 only after a successful open and write; an open failure above
        ' leaves it unchanged.
        FileClose()

        'Initialize Ch
        Flg_SaveData = 0
    End Sub

    ''' <summary>
    ''' Writes the same .qd content as SavePfFormat, but into the folder SaveFilePath, keeping only
    ''' the input's file name. The name is cut at its last directory separator. If the name contains
    ''' no separator, the method returns before anything is named or written, and Flg_SaveData is
    ''' unchanged. As in SavePfFormat, nothing is written unless Flg_FileFormat is 0.
    ''' </summary>
    Private Sub SavePfFormattoOtherFolder(ByVal name As String, ByVal Points As Integer, _
                         ByVal Flg As Integer, ByRef SaveName As String)

        Dim PfFile As Integer
        Dim Data As String, ShortName As String
        Dim Ch As String
        Dim i As Integer

        i = Len(name)
        ' Walks back from the end. The separator test runs before the i = 1 test, so a separator
        ' in the first position still yields a ShortName.
        Do Until (i < 1)            'data path analisys

            Ch = Mid(name, i, 1)
            If Ch = IO.Path.DirectorySeparatorChar Then
                ShortName = Mid(name, i + 1)
                Exit Do
            ElseIf i = 1 Then
                Exit Sub
            End If
            i = i - 1
        Loop

        Select Case PublicVariable.Flg_FileFormat

            Case 0     'PF Format

                Select Case Flg
                    Case 0
                        ' "run.qd" becomes "run_s5.qd"; the last three characters are taken as the
                        ' extension.
                        ShortName = (Microsoft.VisualBasic.Mid(ShortName, 1, Microsoft.VisualBasic.Len(ShortName) - 3)) & _
                        "_" & Microsoft.VisualBasic.Trim(Identifier) & ".qd"

                    Case 1

                        i = Microsoft.VisualBasic.Len(ShortName)
                        ' Looks only for the last dot, since the directory part is already gone. A
                        ' .qd name loses its last three characters, another extension is folded in
                        ' ("run.dat" gives "run_dat_s5.qd"), and a name without any dot has the
                        ' suffix appended once the scan reaches i = 1.
                        Do Until (i < 1)

                            Ch = Microsoft.VisualBasic.Mid(ShortName, i, 1)
                            If Ch = "." Then
                                If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(ShortName), 3) = ".qd" Then
                                    ShortName = (Microsoft.VisualBasic.Mid(ShortName, 1, Microsoft.VisualBasic.Len(ShortName) - 3)) & _
                                                "_" & Microsoft.VisualBasic.Trim(Identifier) & ".qd"
                                    Exit Do
                                Else : ShortName = Microsoft.VisualBasic.Mid(ShortName, 1, i - 1) & _
                                            Microsoft.VisualBasic.Replace(ShortName, ".", "_", i, -1) & "_" & _
                                            Microsoft.VisualBasic.Trim(Identifier) & ".qd"
                                    Exit Do
                                End If
                            ElseIf i = 1 Then
                                ShortName = ShortName & "_" & Microsoft.VisualBasic.Trim(Identifier) & ".qd"
                                Exit Do
                            End If

                            i = i - 1
                        Loop

                End Select

                ' SaveFilePath and the file name are joined with a backslash.
                SaveName = SaveFilePath & "\" & ShortName

                ' Same overwrite guard as SavePfFormat: 2 in Flg_SaveData means the existing file
                ' was kept.
                If (Flg_OverWrite = 0) AndAlso File.Exists(SaveName) = True Then
                    Flg_SaveData = 2
                    FileClose()
                    Exit Sub
                End If

                PfFile = FreeFile()
                Try
                    FileOpen(PfFile, SaveName, OpenMode.Output)
                Catch ex As Exception
                    Exit Sub
                End Try

                'Save Header info
                For i = 0 To 4
                    ' Header writing matches SavePfFormat: entries 0 to 4 as read, entry 5
                    ' relabelled by detection mode, then the rest.
                    PrintLine(PfFile, PF_Header(i))
                Next


                'Transmission(2) | Fluorescence(3) | Other(9)
                If PublicVariable.Flg_DetectionMode = 0 Then
                    'Transmission(2)
                    PrintLine(PfFile, LSet(PF_Header(5), 11) & "Transmission( 2)" & _
                              Microsoft.VisualBasic.Mid(PF_Header(5), 28))
                ElseIf PublicVariable.Flg_DetectionMode = 1 Then
                    'Fluorescence(3)
                    PrintLine(PfFile, LSet(PF_Header(5), 11) & "Fluorescence( 3)" & _
                              Microsoft.VisualBasic.Mid(PF_Header(5), 28))
                Else
                    'OtherEx.
                    PrintLine(PfFile, PF_Header(5))
                End If

                'Header End
                For i = 6 To (PF_Header_Line - 1)
                    PrintLine(PfFile, PF_Header(i))
                Next

                'Create Smooth Data
                CreatPfFormatData(Data)
                PrintLine(PfFile, Data)

                'Close and Initialize
                Array.Clear(PF_Header, 0, PF_Header_Line)
                Data = ""
                ' PF_Header is cleared here as well, so each save needs the header loaded again.
                Flg_SaveData = 0

                FileClose()

        End Select

    End Sub
End Class

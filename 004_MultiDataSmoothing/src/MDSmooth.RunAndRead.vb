' Batch-smooths a list of spectrum files from a form. The overwrite checkbox is mirrored into
' Flg_OverWrite. The smoothing button gets the block boundaries, then handles each selected file
' in turn: it clears the shared data arrays, reads the file with the reader chosen by
' Flg_FileFormat, checks the energy range, smooths, and saves it according to the folder and
' format flags. Every step reports through a shared flag that the caller sets to 1 beforehand and
' the step clears to 0 on success, so a step that exits early counts as a failure. The readers
' store trimmed text straight into the data arrays and divide those values, relying on the
' implicit conversions that Option Strict Off permits.
Option Strict Off

Imports System.IO


Partial Public Class MDSmooth
    Inherits System.Windows.Forms.Form

#Region "Event"

    ''' <summary>
    ''' Stores the checkbox state as 0 (unchecked) or 1 (checked) in Flg_OverWrite, which is read
    ''' elsewhere.
    ''' </summary>
    Private Sub CBoverwrite_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBoverwrite.CheckedChanged


        Select Case CBoverwrite.Checked
            Case False
                Flg_OverWrite = 0
            Case True
                Flg_OverWrite = 1
        End Select

    End Sub

    ''' <summary>
    ''' Runs the whole batch on the UI thread and writes one result line per file into
    ''' TbSaveFileNames, so line n of that text matches file n of the list.
    ''' </summary>
    Private Sub ButDataSmoothing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButDataSmoothing.Click

        Dim ConvertMessage As String

        Dim SmoothingAreaStart As Double
        Dim SmoothingAreaEnd As Double
        Dim SmoothingArea1End As Double
        Dim SmoothingArea1Start As Double
        Dim SmoothingArea2End As Double
        Dim SmoothingArea2Start As Double
        Dim SmoothingArea3End As Double
        Dim SmoothingArea3Start As Double
        Dim SmoothingArea4End As Double
        Dim SmoothingArea4Start As Double
        Dim SmoothingBlocks As Integer
        ' SetSmoothingBlock must clear this flag to 0; if it stays 1, the handler jumps to the end
        ' before any control is disabled or any file is touched.
        Flg_SetSmoothBlocks = 1
        ' The block boundaries and the block count used below come only from this call; without it
        ' they stay at zero.
        SetSmoothingBlock(SmoothingArea1Start, SmoothingArea1End, SmoothingArea2Start, SmoothingArea2End, SmoothingArea3Start, SmoothingArea3End, SmoothingArea4Start, SmoothingArea4End, SmoothingBlocks)

        If (Flg_SetSmoothBlocks = 1) Then
            GoTo DataSmoothingSkip
        End If

        ' The overall check range runs from block 1's start to the last block's end, which assumes
        ' the blocks are in ascending order; e.g. blocks 7000–7100 and 7100–7200 give 7000–7200.
        Select Case SmoothingBlocks
            ' A block count outside 1 to 4 matches no case, which leaves the check range at 0 to
            ' 0.
            Case 1
                SmoothingAreaStart = SmoothingArea1Start
                SmoothingAreaEnd = SmoothingArea1End
            Case 2
                SmoothingAreaStart = SmoothingArea1Start
                SmoothingAreaEnd = SmoothingArea2End
            Case 3
                SmoothingAreaStart = SmoothingArea1Start
                SmoothingAreaEnd = SmoothingArea3End
            Case 4
                SmoothingAreaStart = SmoothingArea1Start
                SmoothingAreaEnd = SmoothingArea4End
        End Select


        ' Identifier is a shared field rather than a local. If it is blank after trimming, the run
        ' stops before the UI is locked.
        Identifier = Trim(TbIdentifier.Text)
        If Len(Identifier) = 0 Then
            MessageBox.Show("Input Identifier", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            GoTo DataSmoothingSkip
        End If

        ' The settings and the file list are locked for the whole loop, because
        ' Application.DoEvents below lets the form take input while files are processed. They are
        ' unlocked again after the loop.
        TbIdentifier.Enabled = False
        GBSaveFolder.Enabled = False
        GBDataSmoothing.Enabled = False
        ButSelectFiles.Enabled = False
        ButAddFiles.Enabled = False
        ButDataSmoothing.Enabled = False
        CBoverwrite.Enabled = False


        Dim i As Integer
        Dim Message As String = ""
        TbSaveFileNames.Clear()
        LblSmoothing.Text = "Now Smoothing " & Trim(NumFiles) & " files... Please wait"
        LblSmoothing.Visible = True

        'Progress bar starts
        ProgBar.Visible = True
        ProgBar.Minimum = 0
        ' With Value set to i at the end of each pass, the bar reaches Maximum on the last file; a
        ' single file, or none, gives Maximum 0.
        ProgBar.Maximum = Math.Max(NumFiles - 1, 0)
        ProgBar.Value = 0

        ' If NumFiles is 0 the loop body never runs, and the result text ends up empty.
        For i = 0 To NumFiles - 1

            ' All four flags start at 1 (failure) for each file, so no success from the previous
            ' file carries over and a step that exits early is reported as failed.
            Flg_ReadData = 1
            Flg_CheckSmoothArea = 1
            Flg_DoSmoothing = 1
            Flg_SaveData = 1

            ' Only the first DataPoints elements are cleared, and DataPoints still holds the
            ' previous file's count. For example, after a 500-point file, elements 0 to 499 are
            ' zeroed before the next read fills the arrays from index 0.
            Array.Clear(Energy, 0, DataPoints)
            Array.Clear(Mt, 0, DataPoints)
            Array.Clear(Mt_Smooth, 0, DataPoints)
            Array.Clear(Mt_Smooth_Block1, 0, DataPoints)
            Array.Clear(Mt_Smooth_Block2, 0, DataPoints)
            Array.Clear(Mt_Smooth_Block3, 0, DataPoints)
            Array.Clear(Mt_Smooth_Block4, 0, DataPoints)
            Array.Clear(Angle_Obs, 0, DataPoints)
            Array.Clear(Angle_Cal, 0, DataPoints)
            Array.Clear(I0, 0, DataPoints)
            Array.Clear(It, 0, DataPoints)
            Array.Clear(I0_cps, 0, DataPoints)
            Array.Clear(It_cps, 0, DataPoints)
            Array.Clear(I0_cps_Smooth_Block1, 0, DataPoints)
            Array.Clear(I0_cps_Smooth_Block2, 0, DataPoints)
            Array.Clear(I0_cps_Smooth_Block3, 0, DataPoints)
            Array.Clear(I0_cps_Smooth_Block4, 0, DataPoints)
            Array.Clear(DwellTime, 0, DataPoints)
            Array.Clear(I0_Smooth, 0, DataPoints)
            Array.Clear(It_Smooth, 0, DataPoints)

            ' Format 0 reads raw counts, then derives Energy and Mt through CalcEnergy and CalcMt,
            ' each step gated on the previous one's flag. Formats 1 and 2 clear Flg_ReadData
            ' inside their readers. Any other value leaves Flg_ReadData at 1, and the file is
            ' reported as unreadable.
            Select Case PublicVariable.Flg_FileFormat
                Case 0
                    Flg_ReadRawData = 1
                    ReadRawData(ReadFileName(i))
                    If Flg_ReadRawData = 0 Then
                        Flg_CalcEnergy = 1
                        CalcEnergy()
                        If Flg_CalcEnergy = 0 Then
                            Flg_CalcMt = 1
                            CalcMt()
                            If Flg_CalcMt = 0 Then
                                Flg_ReadData = 0
                            Else
                                ' ConvertMessage is assigned only on the format 0 path, and the
                                ' error branch below reads it only for format 0.
                                ConvertMessage = "File Convert Error(Can not convert I0 and I to Mt or Mf)"
                            End If
                        Else
                            ConvertMessage = "File Convert Error(Can not convert Angle to Energy)"
                        End If
                    Else
                        ConvertMessage = "File Convert Error(Can not Read File)"
                    End If
                Case 1
                    ReadData(ReadFileName(i))
                Case 2
                    ReadMtData(ReadFileName(i))
            End Select

            If Flg_ReadData = 0 Then

                ' Checks the overall start-to-end range against the data just read; the result is
                ' reported through Flg_CheckSmoothArea.
                CheckSmoothingArea(SmoothingAreaStart, SmoothingAreaEnd)

                If Flg_CheckSmoothArea = 0 Then
                    DoSmoothing(SmoothingArea1Start, SmoothingArea1End, SmoothingArea2Start, SmoothingArea2End, SmoothingArea3Start, _
                                     SmoothingArea3End, SmoothingArea4Start, SmoothingArea4End, SmoothingBlocks)
                    If Flg_DoSmoothing = 0 Then

                        ' Folder 0 and folder 1 select different save routines. Any other value
                        ' saves nothing and leaves Flg_SaveData at 1, which is reported as "Can
                        ' Not Save a File".
                        Select Case Flg_SaveFolder
                            Case 0

                                Select Case PublicVariable.Flg_SaveFileFormat
                                    Case 0
                                        SavePfFormat(ReadFileName(i), DataPoints, Flg_qdFile(i), SaveFileName(i))

                                    Case 1
                                        SaveExData(ReadFileName(i), DataPoints, Flg_qdFile(i), SaveFileName(i))
                                    Case 2
                                        SaveMtFile(ReadFileName(i), DataPoints, Flg_qdFile(i), SaveFileName(i))
                                End Select

                            Case 1

                                Select Case PublicVariable.Flg_SaveFileFormat
                                    Case 0
                                        SavePfFormattoOtherFolder(ReadFileName(i), DataPoints, Flg_qdFile(i), SaveFileName(i))
                                    Case 1
                                        SaveExDataToOtherFolder(ReadFileName(i), DataPoints, Flg_qdFile(i), SaveFileName(i))
                                    Case 2
                                        SaveMtFileToOtherFolder(ReadFileName(i), DataPoints, Flg_qdFile(i), SaveFileName(i))
                                End Select

                        End Select

                        ' A save routine reports 0 for written, 2 for skipped because the name
                        ' already exists, and any other value for failure.
                        If Flg_SaveData = 0 Then
                            Message = Message & Trim(SaveFileName(i)) & ControlChars.NewLine
                        ElseIf Flg_SaveData = 2 Then
                            Message = Message & "Same file name exists, Skipped" & ControlChars.NewLine
                        Else
                            Message = Message & "Can Not Save a File" & ControlChars.NewLine
                        End If

                    Else
                        Message = Message & "Data Smoothing Error(Can not smooth the data)" & ControlChars.NewLine
                    End If
                Else
                    Message = Message & "Out of Range, Check the Smoothing Energy Area " & ControlChars.NewLine
                End If
            Else
                Select Case PublicVariable.Flg_FileFormat
                    Case 0
                        Message = Message & ConvertMessage & ControlChars.NewLine
                    Case Else
                        Message = Message & "File Error(Can not Read File)" & ControlChars.NewLine
                End Select

            End If

            'Progress bar
            ProgBar.Value = i
            ' Lets the form repaint the progress bar and the label between files, since the loop
            ' runs on the UI thread.
            Application.DoEvents()

        Next

        ' These clears use a fixed length of 8912 instead of DataPoints, so each array must hold
        ' at least 8912 elements or Array.Clear throws.
        Array.Clear(Energy, 0, 8912)
        Array.Clear(Mt, 0, 8912)
        Array.Clear(Mt_Smooth, 0, 8912)
        Array.Clear(Mt_Smooth_Block1, 0, 8912)
        Array.Clear(Mt_Smooth_Block2, 0, 8912)
        Array.Clear(Mt_Smooth_Block3, 0, 8912)
        Array.Clear(Mt_Smooth_Block4, 0, 8912)
        Array.Clear(Angle_Obs, 0, 8912)
        Array.Clear(Angle_Cal, 0, 8912)
        Array.Clear(I0, 0, 8912)
        Array.Clear(It, 0, 8912)
        Array.Clear(I0_cps, 0, 8912)
        Array.Clear(It_cps, 0, 8912)
        Array.Clear(I0_cps_Smooth_Block1, 0, 8912)
        Array.Clear(I0_cps_Smooth_Block2, 0, 8912)
        Array.Clear(I0_cps_Smooth_Block3, 0, 8912)
        Array.Clear(I0_cps_Smooth_Block4, 0, 8912)
        Array.Clear(DwellTime, 0, 8912)
        Array.Clear(I0_Smooth, 0, 8912)
        Array.Clear(It_Smooth, 0, 8912)

        TbSaveFileNames.Text = Message


        'Progress bar stops
        ProgBar.Visible = False
        LblSmoothing.Visible = False

        TbIdentifier.Enabled = True
        GBSaveFolder.Enabled = True
        GBDataSmoothing.Enabled = True
        ButSelectFiles.Enabled = True
        ButAddFiles.Enabled = True
        ButDataSmoothing.Enabled = True
        CBoverwrite.Enabled = True

' Reached directly by both early exits. Those paths leave before the controls are disabled, so
' nothing needs re-enabling there.
DataSmoothingSkip:

    End Sub


#End Region

#Region "ReadData"


    ''' <summary>
    ''' Parses a raw counts file. Its first non-blank line must start with "9809", header lines
    ''' follow up to one beginning "Offset", and then come fixed-width data rows. Flg_ReadRawData is
    ''' cleared only when the whole file has been read.
    ''' </summary>
    Private Sub ReadRawData(ByVal name As String)
        Dim FileN As Integer
        Dim DataRecord As Integer
        Dim LineData As String
        Dim LineReader As StreamReader

        'Read File№
        Try
            ' The FileOpen call acts only as an open check: if it fails the method returns with
            ' the flag still set. The argument-less FileClose calls close every FileOpen handle.
            FileN = FreeFile()
            FileOpen(FileN, name, OpenMode.Input, , OpenShare.Shared)
        Catch ex As Exception
            FileClose()
            Exit Sub
        End Try

        ' A separate StreamReader does the actual reading of the lines.
        LineReader = New StreamReader(name)

        'Skip Empty Line
        Do
            LineData = LineReader.ReadLine
            ' Peek runs after each ReadLine, so a file is rejected when nothing follows the first
            ' non-blank line, even if that line is valid.
            If LineReader.Peek < 0 Then
                LineReader.Close()
                FileClose()
                Exit Sub
            End If
        Loop While Len(Trim(LineData)) = 0

        'Read PF header line 1
        If Trim(Mid(LineData, 1, 7)) <> "9809" Then
            LineReader.Close()
            FileClose()
            Exit Sub
        Else
            PF_Header(0) = LineData
            Try

                'Read PF Header
                ' Line 2
                LineData = LineReader.ReadLine
                Header_FileName = Mid(LineData, 1, 16)
                ' Columns 18 to 25 have their dots replaced by hyphens and are prefixed with "20"
                ' to form the date text.
                Header_Date = "20" & Trim(Mid(LineData, 18, 8).Replace(".", "-"))

                ' If column 31 holds a colon, the time is taken as 4 characters from column 27;
                ' otherwise it is taken as 5. In both cases ":00" is appended.
                If Mid(LineData, 31, 1) = ":" Then
                    Header_Time = Mid(LineData, 27, 4) & ":00"
                Else
                    Header_Time = Mid(LineData, 27, 5) & ":00"
                End If
                PF_Header(1) = LineData

                ' Line 3
                LineData = LineReader.ReadLine
                PF_Header(2) = LineData

                ' Line 4
                LineData = LineReader.ReadLine
                PF_Header(3) = LineData

                ' Line 5   BL->Dcryst setting
                LineData = LineReader.ReadLine
                Header_Mono = Trim(Mid(LineData, 8, 14))

                BL_Dcryst = Trim(Mid(LineData, 27, 10))
                ' Doubles the crystal value from columns 27 to 36 and formats it with six decimal
                ' places. For example, 3.13551 becomes "6.271020".
                Header_2D = Trim(Format(BL_Dcryst * 2, "##.#####0"))
                PF_Header(4) = LineData

                ' Line 6
                LineData = LineReader.ReadLine
                Measure_Mode = Mid(LineData, 12, 12)
                PF_Header(5) = LineData

                ' PF_Header_Line ends as the number of stored header lines, the "Offset" line
                ' included. For example, if "Offset" is the ninth line, PF_Header(0) to
                ' PF_Header(8) are filled and the counter is 9.
                PF_Header_Line = 6
                ' to the end of Header Line
                Do
                    PF_Header_Line = PF_Header_Line + 1
                    LineData = LineReader.ReadLine
                    PF_Header(PF_Header_Line - 1) = LineData
                Loop While (Trim(Mid(LineData, 1, 10)) <> "Offset")


            Catch ex As Exception
                LineReader.Close()
                FileClose()
                Exit Sub
            End Try
        End If

        'Create Ex3 Header
        CreatEx3Header(PublicVariable.AbsAtom, PublicVariable.AbsEdge)

        'Skip Empty Line
        Do
            LineData = LineReader.ReadLine
            If LineReader.Peek < 0 Then
                LineReader.Close()
                FileClose()
                Exit Sub
            End If
        Loop While Len(Trim(LineData)) = 0

        'Read Data
        DataRecord = 0
        Try
            ' Each row holds five 10-character columns: calculated angle, observed angle, dwell
            ' time, I0 and It. Counts are divided by the dwell time; for example, 50000 counts
            ' with a dwell of 2 gives 25000 cps. Blank lines are skipped and not counted.
            Do
                If Len(LineData) <> 0 Then
                    Angle_Cal(DataRecord) = Trim(Mid(LineData, 1, 10))
                    Angle_Obs(DataRecord) = Trim(Mid(LineData, 11, 10))
                    DwellTime(DataRecord) = Trim(Mid(LineData, 21, 10))
                    I0(DataRecord) = Trim(Mid(LineData, 31, 10))
                    It(DataRecord) = Trim(Mid(LineData, 41, 10))
                    '*** Data Convert  From Counts -> Counts per second ***
                    I0_cps(DataRecord) = I0(DataRecord) / DwellTime(DataRecord)
                    It_cps(DataRecord) = It(DataRecord) / DwellTime(DataRecord)
                    DataRecord = DataRecord + 1
                End If
                ' The line just processed was read on the previous pass, so the last line is still
                ' stored before the end of the stream ends the loop. A line holding only ChrW(26)
                ' also ends the data.
                If LineReader.Peek < 0 Then
                    Exit Do
                Else
                    LineData = LineReader.ReadLine
                    If Trim(LineData) = ChrW(26) Then
                        Exit Do
                    End If
                End If
            Loop
        Catch ex As Exception
            LineReader.Close()
            FileClose()
            Exit Sub
        End Try

        LineReader.Close()
        FileClose()

        'Close the file
        DataPoints = DataRecord
        Flg_ReadRawData = 0

    End Sub

    ''' <summary>
    ''' Reads a file whose header runs up to "[EX_BEGIN]". The header lines are trimmed and joined
    ''' with line breaks into Ex3_Header, then energy and Mt pairs are read until "[EX_END]" or the
    ''' end of the file.
    ''' </summary>
    Private Sub ReadData(ByVal name As String)

        Dim Ch As String
        Dim FileN As Integer
        Dim DataRecord As Integer
        Dim Column As Integer
        Dim LineData As String
        Dim LineReader As StreamReader

        'Read File№
        Try
            FileN = FreeFile()
            FileOpen(FileN, name, OpenMode.Input, , OpenShare.Shared)
        Catch ex As Exception
            FileClose()
            Exit Sub
        End Try

        LineReader = New StreamReader(name)

        'Read Header
        Ex3_Header = Trim(LineReader.ReadLine)
        Do
            Ex3_Header = Ex3_Header & ControlChars.NewLine
            LineData = LineReader.ReadLine
            Ex3_Header = Ex3_Header & Trim(LineData)

            ' If the stream ends before the "[EX_BEGIN]" line, or right after it, the method
            ' returns with Flg_ReadData still 1.
            If LineReader.Peek < 0 Then
                LineReader.Close()
                FileClose()
                Exit Sub
            End If
        Loop While Trim(LineData) <> "[EX_BEGIN]"

        'Read Data
        DataRecord = 0
        LineData = Trim(LineReader.ReadLine)
        Try
            Do
                If Len(LineData) <> 0 Then
                    ' Looks in the first 14 characters for a space or tab and splits the line
                    ' there. For example, "7112.5 0.345" splits at column 7 into Energy "7112.5"
                    ' and Mt "0.345". With no separator, the split is fixed at column 14. A line
                    ' shorter than 14 characters with no separator gives Mid a negative length,
                    ' which throws and is caught below.
                    For Column = 1 To 14
                        Ch = Mid(LineData, Column, 1)
                        If Ch = " " Then
                            Energy(DataRecord) = Trim(Mid(LineData, 1, Column))
                            Mt(DataRecord) = Trim(Mid(LineData, Column + 1, Len(LineData) - Column))
                            Exit For
                        ElseIf Ch = ControlChars.Tab Then
                            Energy(DataRecord) = Trim(Mid(LineData, 1, Column))
                            Mt(DataRecord) = Trim(Mid(LineData, Column + 1, Len(LineData) - Column))
                            Exit For
                        ElseIf Column = 14 Then
                            Energy(DataRecord) = Trim(Mid(LineData, 1, 14))
                            Mt(DataRecord) = Trim(Mid(LineData, 15, Len(LineData) - 14))
                            Exit For
                        End If
                    Next Column

                    DataRecord = DataRecord + 1
                End If
                If LineReader.Peek < 0 Then
                    Exit Do
                Else
                    LineData = Trim(LineReader.ReadLine)
                    If LineData = "[EX_END]" Then
                        Exit Do
                    End If
                End If
            Loop
        Catch ex As Exception
            ' Of the three readers, only this one shows a message box when parsing fails; the
            ' others return silently.
            MessageBox.Show("Illegal File Format", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LineReader.Close()
            FileClose()
            Exit Sub
        End Try

        LineReader.Close()
        FileClose()
        'Close the file
        DataPoints = DataRecord
        Flg_ReadData = 0

    End Sub

    ''' <summary>
    ''' Reads a headerless file in which every non-blank line is a data row split the same way as in
    ''' ReadData. Reading continues to the end of the stream, with no end marker.
    ''' </summary>
    Private Sub ReadMtData(ByVal name As String)

        Dim Ch As String
        Dim FileN As Integer
        Dim DataRecord As Integer
        Dim Column As Integer
        Dim LineData As String
        Dim LineReader As StreamReader

        'Read File№
        Try
            FileN = FreeFile()
            FileOpen(FileN, name, OpenMode.Input, , OpenShare.Shared)
        Catch ex As Exception
            FileClose()
            Exit Sub
        End Try

        LineReader = New StreamReader(name)

        'Read Data
        DataRecord = 0
        LineData = Trim(LineReader.ReadLine)
        Try
            Do
                If Len(LineData) <> 0 Then
                    For Column = 1 To 14
                        Ch = Mid(LineData, Column, 1)
                        If Ch = " " Then
                            Energy(DataRecord) = Trim(Mid(LineData, 1, Column))
                            Mt(DataRecord) = Trim(Mid(LineData, Column + 1, Len(LineData) - Column))
                            Exit For
                        ElseIf Ch = ControlChars.Tab Then
                            Energy(DataRecord) = Trim(Mid(LineData, 1, Column))
                            Mt(DataRecord) = Trim(Mid(LineData, Column + 1, Len(LineData) - Column))
                            Exit For
                        ElseIf Column = 14 Then
                            Energy(DataRecord) = Trim(Mid(LineData, 1, 14))
                            Mt(DataRecord) = Trim(Mid(LineData, 15, Len(LineData) - 14))
                            Exit For
                        End If
                    Next Column

                    DataRecord = DataRecord + 1
                End If
                If LineReader.Peek < 0 Then
                    Exit Do
                Else
                    LineData = Trim(LineReader.ReadLine)
                End If
            Loop
        Catch ex As Exception
            LineReader.Close()
            FileClose()
            Exit Sub
        End Try

        LineReader.Close()
        FileClose()
        'Close the file
        DataPoints = DataRecord
        Flg_ReadData = 0

    End Sub

#End Region

End Class

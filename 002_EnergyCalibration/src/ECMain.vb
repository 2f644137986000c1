' Reads .ex3 spectrum text files, adds one constant to every energy value, and writes each result
' to a new .ex3 file next to the source or in a chosen folder. The select and add buttons fill
' ReadFileName and NumFiles. The calibration button then walks that list and, for each file, calls
' ReadData, CalibEnergy and one of the two save routines in that order. These steps share state
' through class fields: Header, the Energy, Mt and Cal_Energy arrays, and DataPoints. Each step
' reports success only by setting its flag to 0. A named mutex taken on load allows one running
' instance, and it is closed when the form closes.
Imports System.IO

Public Class ECMain

    ''' <summary>
    ''' Start folder for the open dialogs and the default text for the save folder box; it falls
    ''' back to Default_Path when empty or when the folder does not exist.
    ''' </summary>
    Private Cur_Path_Param As String
    Private Default_Path As String
    Private SaveFilePath As String
    ''' <summary>
    ''' Input paths at indices 0 to 999, paired by index with SaveFileName, which receives the
    ''' output path built for each input.
    ''' </summary>
    Private ReadFileName(999) As String
    Private SaveFileName(999) As String
    ''' <summary>
    ''' Count of valid entries in ReadFileName; older entries past this count are ignored by every
    ''' loop.
    ''' </summary>
    Private NumFiles As Integer
    ''' <summary>
    ''' Every line from the start of the file through the [EX_BEGIN] marker, trimmed and joined with
    ''' CRLF, written back unchanged ahead of the shifted data.
    ''' </summary>
    Private Header As String
    Private FNames As String
    Private ShiftEnergy As Double

    ''' <summary>
    ''' Per-point arrays with indices 0 to 8911; DataPoints says how many leading entries hold the
    ''' current file's data.
    ''' </summary>
    Private Energy(8911) As Double
    Private Cal_Energy(8911) As Double
    Private Mt(8911) As Double
    Private DataPoints As Integer
    Private Identifier As String

    ''' <summary>
    ''' 1 lets a save replace an existing output file, 0 makes the save skip it.
    ''' </summary>
    Private Flg_OverWrite As Integer
    ''' <summary>
    ''' 0 saves beside the source file, 1 saves into SaveFilePath.
    ''' </summary>
    Private Flg_SaveFolder As Integer


    ''' <summary>
    ''' Set to 1 before each file and cleared to 0 by ReadData, CalibEnergy and the save routines on
    ''' success; Flg_SaveData uses 2 for an existing file that was skipped.
    ''' </summary>
    Private Flg_ReadData As Integer
    Private Flg_EnergyCalib As Integer
    Private Flg_SaveData As Integer

    Private filefilter As String = "ex3 file(*.ex3)|*.ex3"

    ''' <summary>
    ''' Named mutex; a second process asking for the same name finds it already owned.
    ''' </summary>
    Private Shared AppMutex As Threading.Mutex
    Private Shared AppName As String = "MutexEnergyCalib"

     Private Sub ECMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        
         AppMutex = New Threading.Mutex(False, AppName)
         ' WaitOne with a zero timeout tries to take the mutex without blocking, and False means
         ' another instance holds it.
         If AppMutex.WaitOne(0, False) = False Then
             MessageBox.Show("The Application is already running", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
             Application.Exit()
             Return
         End If

        CBoverwrite.Checked = False
        Flg_OverWrite = 0

        TbIdentifier.Text = "c"
        CBSaveSameFolder.Checked = True
        Flg_SaveFolder = 0
        TbSaveFolder.Enabled = False
        ButSaveFolder.Enabled = False

        ProgBar.Visible = False
        LblShifting.Visible = False

        ButSelectFiles.Enabled = True
        ButAddFiles.Enabled = False

        Default_Path = "C:\Documents and Settings\All Users\Documents"

     End Sub


    Private Sub ButSelectFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButSelectFiles.Click
        Dim FileName As String
        Dim num As Integer
        If Cur_Path_Param = "" Then
            Cur_Path_Param = Default_Path
        End If

        If Directory.Exists(Cur_Path_Param) = False Then
            Cur_Path_Param = Default_Path
        End If

        'open file dialog that can handle filenames with spaces

        Dim fd As New OpenFileDialog
        fd.Filter = filefilter
        fd.InitialDirectory = Cur_Path_Param
        fd.Multiselect = True

        If (fd.ShowDialog() = DialogResult.OK) Then
            ' Starting at 0 replaces the list rather than appending to it.
            num = 0
            For Each FileName In fd.FileNames
                ' Only names ending in .ex3 are kept; with the default binary comparison, a name
                ' ending in .EX3 is dropped.
                If Microsoft.VisualBasic.Right(FileName, 4) = ".ex3" Then
                    ReadFileName(num) = FileName
                    num = num + 1
                End If
            Next


            NumFiles = num
            TbFileNames.Text = (Trim(ReadFileName(0)) & (vbCrLf))
            For num = 1 To NumFiles - 1
                TbFileNames.Text = (TbFileNames.Text & Trim(ReadFileName(num)) & (vbCrLf))
            Next

            'Ensure to enable the AddFiles Button for NumFiles = 0

            ButAddFiles.Enabled = True  'Enable the AddFiles button for adding files
        End If

    End Sub

    Private Sub ButAddFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButAddFiles.Click
        Dim FileName As String
        Dim num As Integer

        If Cur_Path_Param = "" Then
            Cur_Path_Param = Default_Path
        End If

        If Directory.Exists(Cur_Path_Param) = False Then
            Cur_Path_Param = Default_Path
        End If



        'open file dialog that can handle filenames with spaces
        Dim fd As New OpenFileDialog
        fd.Filter = filefilter
        fd.InitialDirectory = Cur_Path_Param
        fd.Multiselect = True

        If (fd.ShowDialog() = DialogResult.OK) Then
            ' Appends after the existing entries, for example 3 listed files plus 2 chosen gives
            ' indices 3 and 4 and NumFiles 5.
            num = NumFiles
            For Each FileName In fd.FileNames
                If Microsoft.VisualBasic.Right(FileName, 4) = ".ex3" Then
                    ReadFileName(num) = FileName
                    num = num + 1
                End If
            Next

            NumFiles = num
            ' The whole list box text is rebuilt from the array, so earlier and newly added paths
            ' appear in index order.
            FNames = ReadFileName(0) & vbCrLf

            For num = 1 To NumFiles - 1
                FNames = FNames & ReadFileName(num) & vbCrLf
            Next
            TbFileNames.Text = FNames

            'Ensure to enable the AddFiles Button for NumFiles = 0
            ButAddFiles.Enabled = True  'Enable the AddFiles button for adding files
        End If


    End Sub

    Private Sub ButEnergyCalibration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButEnergyCalibration.Click

        Dim ii As Integer

        Dim ResultMsg As String
        'Checking for the value of Energy to be shifted by, -ve or +ve

        Try
            ' Assigning the text to a Double converts it, so "-1.5" shifts every energy down by
            ' 1.5, while empty or non-numeric text throws and stops here.
            ShiftEnergy = TbShiftEnergy.Text
        Catch ex As Exception
            MessageBox.Show("Input the Energy", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End Try

        Identifier = Trim(TbIdentifier.Text)
        If Len(Identifier) = 0 Then
            MessageBox.Show("Input Identifier", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Controls stay locked during the loop because DoEvents below lets clicks run mid-batch,
        ' and those clicks could change the file list or save settings.
        TbIdentifier.Enabled = False
        GBSaveFolder.Enabled = False
        ButSelectFiles.Enabled = False
        ButAddFiles.Enabled = False
        CBoverwrite.Enabled = False
        ButEnergyCalibration.Enabled = False

        'Clear the contents of TbsaveFileNames
        ResultMsg = ""
        TbSaveFileNames.Clear()

        LblShifting.Text = "Now Shifting Energy of " & Trim(CStr(NumFiles)) & " files... Please wait"
        LblShifting.Visible = True
        ProgBar.Visible = True
        ProgBar.Minimum = 0
        ' The bar runs from 0 to NumFiles - 1, which matches the last value of ii, or stays at 0
        ' when no file is listed.
        ProgBar.Maximum = Math.Max(NumFiles - 1, 0)
        ProgBar.Value = 0
        For ii = 0 To NumFiles - 1

            ' Setting every flag to 1 first means a step that exits early leaves a nonzero flag,
            ' which the checks below read as failure.
            Flg_ReadData = 1
            Flg_EnergyCalib = 1
            Flg_SaveData = 1

            'Clear the contents of Energy
            Array.Clear(Energy, 0, DataPoints)

            'clear the contents of Cal_Energy
            Array.Clear(Cal_Energy, 0, DataPoints)

            'Clear the Mt array
            Array.Clear(Mt, 0, DataPoints)

            ' Each step runs only if the previous one set its flag to 0, and the innermost failure
            ' picks the message line for this file.
            ReadData(ReadFileName(ii))
            If Flg_ReadData = 0 Then

                CalibEnergy(DataPoints)
                If Flg_EnergyCalib = 0 Then

                    Select Case Flg_SaveFolder
                        Case 0
                            SaveData(ReadFileName(ii), DataPoints, SaveFileName(ii))

                        Case 1
                            SaveDataToOtherFolder(ReadFileName(ii), DataPoints, SaveFileName(ii))
                    End Select

                    ' One result line per file, in list order: the output path, a skip notice, or
                    ' an error.
                    If Flg_SaveData = 0 Then
                        ResultMsg = ResultMsg & Trim(SaveFileName(ii)) + vbCrLf
                    ElseIf Flg_SaveData = 2 Then
                        ResultMsg = ResultMsg & ("Same file name exists, Skipped") & vbCrLf
                    Else
                        ResultMsg = ResultMsg & ("Can Not Save a File") & vbCrLf
                    End If

                Else
                    ResultMsg = ResultMsg & ("Energy shift error") & vbCrLf
                End If
            Else
                ResultMsg = ResultMsg & ("Can not Read Data") & vbCrLf
            End If

            ' DoEvents repaints the bar and label between files, since the loop runs on the UI
            ' thread.
            ProgBar.Value = ii
            Application.DoEvents()
        Next ii


        TbSaveFileNames.Text = ResultMsg
        ' Clears all 8912 entries so no data from the batch stays behind.
        Array.Clear(Energy, 0, 8912)
        Array.Clear(Cal_Energy, 0, 8912)
        Array.Clear(Mt, 0, 8912)

        TbIdentifier.Enabled = True
        GBSaveFolder.Enabled = True
        ButSelectFiles.Enabled = True
        ButAddFiles.Enabled = True
        CBoverwrite.Enabled = True

        LblShifting.Visible = False
        ProgBar.Visible = False
        ButEnergyCalibration.Enabled = True

    End Sub

    ''' <summary>
    ''' Fills Header, Energy, Mt and DataPoints from one file, setting Flg_ReadData to 0 only when
    ''' it reaches the data without an error. FileOpen serves only to check that the file can be
    ''' opened, and FileClose closes that handle on every exit.
    ''' </summary>
    Private Sub ReadData(ByVal name As String)

        Dim Ch As String
        Dim i, j, FNum As Integer
        Dim Line As String
        Dim SR As StreamReader

        Try
            'Open the file for Input
            FNum = FreeFile()
            FileOpen(FNum, name, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        Catch ex As Exception
            FileClose()
            Exit Sub
        End Try

        'Read the header

        SR = New StreamReader(name)
        Header = (Trim(SR.ReadLine))
        Do
            Header = Header & vbCrLf
            Line = SR.ReadLine
            Header = Header + (Trim(Line))

            ' The file running out before [EX_BEGIN] ends the read with the flag left at 1, and so
            ' does a file whose last line is the marker itself.
            If SR.Peek < 0 Then
                SR.Close()
                FileClose()
                Exit Sub
            End If
        Loop Until Trim(Line) = "[EX_BEGIN]"


        i = 0
        ' The first data line is read before the loop; reading stops at [EX_END] or at end of
        ' stream.
        Line = (Trim(SR.ReadLine)) 'The line after "[EX_BEGIN]

        'Start Reading Data
        Try
            While SR.Peek >= 0

                ' Len returns a nonzero count, which counts as True, so blank lines are skipped
                ' without advancing i.
                If Len(Line) Then

                    'Energy value and Mt value can not exceed 14 digits
                    For j = 1 To 14 'This loop is to read the line completely

                        Ch = Mid(Line, j, 1)
                        If Ch = " " Then
                            Energy(i) = Trim(Mid(Line, 1, j))
                            Mt(i) = (Trim(Mid(Line, j + 1, Len(Line) - j)))
                            Exit For
                        ElseIf Ch = vbTab Then
                            Energy(i) = Trim(Mid(Line, 1, j))
                            Mt(i) = (Trim(Mid(Line, j + 1, Len(Line) - j)))
                            Exit For
                        ElseIf j = 14 Then
                            Energy(i) = Trim(Mid(Line, 1, 14))
                            Mt(i) = Trim(Mid(Line, 15, Len(Line) - 14))
                            Exit For
                        End If

                    Next
                    i = i + 1
                End If
                'Continue to Loop till Mt becomes the last line that is [EX_END]

                Line = (Trim(SR.ReadLine))
                If Line = ("[EX_END]") Then Exit While
            End While
        Catch ex As Exception
            SR.Close()
            FileClose()
            Exit Sub
        End Try

        SR.Close()
        FileClose()
        ' Number of lines parsed, which bounds the later shift and write loops.
        DataPoints = i

        Flg_ReadData = 0

    End Sub
    ''' <summary>
    ''' Writes the shifted data beside the source file and returns the output path through SaveName
    ''' so the caller can list it.
    ''' </summary>
    Private Sub SaveData(ByVal name As String, ByVal Points As Integer, ByRef SaveName As String)

        Dim i As Integer
        Dim FNum As Integer

        ' Drops the last four characters and appends "_", the identifier and ".ex3", so C:\d\a.ex3
        ' with identifier c becomes C:\d\a_c.ex3.
        SaveName = Microsoft.VisualBasic.Mid(name, 1, Microsoft.VisualBasic.Len(name) - 4) + "_" + Trim(Identifier) + ".ex3"

        'Save the File in the same Directory

        If Flg_OverWrite = 0 Then
            If IO.File.Exists(SaveName) Then
                Flg_SaveData = 2
                FileClose()
                Exit Sub
            End If
        End If


        FNum = FreeFile()

        Try
            FileOpen(FNum, SaveName, OpenMode.Output)
        Catch ex As Exception
            ' A failed open returns with Flg_SaveData still 1, which the caller reports as a
            ' failed save.
            Exit Sub
        End Try

        ' Header ends with the [EX_BEGIN] line, and PrintLine ends that line before the data
        ' starts.
        Print(FNum, Header)
        PrintLine(FNum)

        For i = 0 To Points - 1
            ' Energy gets eight decimals with no forced leading zero, so 0.5 prints as
            ' ".50000000". TAB(17) moves Mt to column 17 for short energies.
            PrintLine(FNum, Format(Cal_Energy(i), "######.00000000"), TAB(17), Format(Mt(i), "0.00000000"))
        Next

        PrintLine(FNum)
        PrintLine(FNum, ("[EX_END]"))

        Flg_SaveData = 0

        FileClose()

    End Sub
    ''' <summary>
    ''' Same output as SaveData, but the path is built from SaveFilePath plus the source's file
    ''' name.
    ''' </summary>
    Private Sub SaveDataToOtherFolder(ByVal name As String, ByVal Points As Integer, ByRef SaveName As String)
        Dim i As Integer
        Dim FNum As Integer
        Dim CH As String
        Dim fname As String

        ' Scans backward for the last directory separator to isolate the file name, and returns
        ' with the flag still 1 if the name has none.
        For i = Len(name) To 1 Step -1
            CH = Mid(name, i, 1)
            If CH = IO.Path.DirectorySeparatorChar Then
                fname = Mid(name, i + 1)
                Exit For
            End If
            If i = 1 Then
                Exit Sub
            End If
        Next

        'Save the file name in a new folder

        fname = Mid(fname, 1, Len(fname) - 4) + "_" + Trim(Identifier) + ".ex3"
        ' SaveFilePath is set by the folder browser, or to the shown folder when the same-folder box
        ' is unchecked; text typed into TbSaveFolder later is not read here.
        SaveName = SaveFilePath & ("\") & fname

        If Flg_OverWrite = 0 Then
            If IO.File.Exists(SaveName) Then
                Flg_SaveData = 2
                FileClose()
                Exit Sub
            End If
        End If

        FNum = FreeFile()

        Try
            FileOpen(FNum, SaveName, OpenMode.Output)
        Catch ex As Exception
            Exit Sub
        End Try
        Print(FNum, Header)
        PrintLine(FNum)
        For i = 0 To Points - 1
            PrintLine(FNum, Format(Cal_Energy(i), "######.00000000"), TAB(17), Format(Mt(i), "0.00000000"))
        Next
        PrintLine(FNum)
        PrintLine(FNum, ("[EX_END]"))

        Flg_SaveData = 0

        FileClose()

    End Sub

    ''' <summary>
    ''' Adds ShiftEnergy to each of the first Points energies, for example 7112.0 with a shift of
    ''' -1.5 gives 7110.5; the raw Energy values are kept.
    ''' </summary>
    Private Sub CalibEnergy(ByVal Points As Integer)

        Dim i As Integer

        Try
            For i = 0 To Points - 1
                Cal_Energy(i) = Energy(i) + ShiftEnergy
            Next
        Catch ex As Exception
            Exit Sub
        End Try
        Flg_EnergyCalib = 0

    End Sub

    Private Sub CBSaveSameFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBSaveSameFolder.CheckedChanged
        Select Case CBSaveSameFolder.Checked
            Case True
                Flg_SaveFolder = 0
                TbSaveFolder.Enabled = False
                ButSaveFolder.Enabled = False
            Case False
                ' Unchecking switches saves to another folder and fills an empty box with the
                ' start folder; SaveFilePath is taken from the box only at this moment.
                Flg_SaveFolder = 1
                TbSaveFolder.Enabled = True
                ButSaveFolder.Enabled = True
                If TbSaveFolder.TextLength = 0 Then
                    If Cur_Path_Param = "" Then
                        Cur_Path_Param = Default_Path
                    End If
                    TbSaveFolder.Text = Trim(Cur_Path_Param)
                End If
                SaveFilePath = Trim(TbSaveFolder.Text)
        End Select

    End Sub
    Private Sub ButSaveFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButSaveFolder.Click

        Dim fdlg As New FolderBrowserDialog
        If fdlg.ShowDialog = DialogResult.OK Then
            ' A chosen folder replaces SaveFilePath and is shown in the box.
            SaveFilePath = fdlg.SelectedPath
            TbSaveFolder.Text = Trim(SaveFilePath)
        End If
    End Sub
    Private Sub CBoverwrite_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBoverwrite.CheckedChanged
        Select Case CBoverwrite.Checked
            Case True
                Flg_OverWrite = 1
            Case False
                Flg_OverWrite = 0
        End Select

    End Sub
    
    Private Sub ECMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Closing the mutex releases this process's hold on the name, so a later start can acquire
        ' it.
        AppMutex.Close() 'close the Global Mutex one this application ends
        MyClass.Dispose()
    End Sub

End Class

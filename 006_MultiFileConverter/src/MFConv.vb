Imports System.IO
Imports System.Math
Imports System.Threading

''' <summary>
''' The whole form handles one file at a time: each file is read into the shared arrays, converted
''' to energy and absorbance, then saved before the next file is read.
''' </summary>
Public Class MFConv

#Region " Member Variables "

    Dim Cur_Path_Param As String                'Parameter for Current File Path
    Dim Default_Path As String                  'Default for Current File Path

    Dim ReadFileName(999) As String            'Strings of qd Files' Name
    Dim SaveFileName(999) As String           'Strings of converted data Files' Name

    Dim SaveFilePath As String                 'String of folder path for converted data file

    Dim NumFiles As Integer                    'Number of Data Files in case of Converting

    Dim StrReadFileNames As String                'Strings of File Names for Displaying Window after Selecting Files

    Dim DataPoints As Integer             'Valiable for Points of Data
    ''' <summary>
    ''' One file's data at a time; only indices 0 to DataPoints - 1 belong to the current file.
    ''' </summary>
    Dim Angle(8911), I0(8911), It(8911), Energy(8911), Mt(8911) As Double   'Array(maximum = 8912) of Original, Energy and Absorption value of Data with"Double" type value

    Dim BL_Dcryst As Double               'Valiable for 2D of Monochromater with "Double" type value
    Dim EAfactor As Double                'Valiable for EtoAConstant value of Calclation with"Double" type value

    Dim Ex3_Header As String                  'String variable for Ex3 File Header
    Dim AbsAtom As String                     'String variable for Absorption Atom
    Dim AbsEdge As String                     'String variable for Absorption Edge
    Dim Header_FileName As String             'String variable for Sample Name Writen in qd File Header
    Dim Header_Date As String                 'String variable of Measurement Date Writen in qd File Header
    Dim Header_Time As String                 'String variable of Measurement Time Writen in qd File Header
    Dim Header_Mono As String                 '2dSi(111), 2dSi(311)... Read from qd File Header
    Dim Header_2D As String                   'Value of Monochromater Writen in qd File Header
    Dim Measure_Mode As String                'String variable of Measurement Dectection Mode

    Dim Flg_qdFile(999) As Integer                'Flag for the Kind of Input Data File
    Dim Flg_ReadRawData As Integer            'Flags for State of Reading Raw Data from qd File
    Dim Flg_CalcEnergy As Integer             'Flags for State of Energy Calucuration
    Dim Flg_CalcMt As Integer                 'Flags for State of Absorption and Rukaslazy Calucuration
    Dim Flg_SaveData As Integer               'Flags for State of Saving Data
    Dim Flg_Angle As Integer                  'Flags for selected Angle Value
    Dim Flg_Mode As Integer                   'Flags for selected Detection Mode
    Dim Flg_OverWrite As Integer              'Flags for selected SaveMode
    Dim Flg_SaveFolder As Integer             'Flags for choosing Save Folder
    Dim Flg_FileFormat As Integer             'Flags for saved Mf data format
    Dim Flg_SaveFileFormat As Integer         'Flags for selected file format of converted data

#End Region

#Region " AppBaseMutex "

    Private Shared AppMutex As Mutex
    Private Shared AppName As String = "MutexMultiFileConverter"

#End Region

    ''' <summary>
    ''' WaitOne(0) returns at once. A second instance gets False, shows the message and exits. The
    ''' name has no "Global\" prefix, so the check covers instances in the same Windows session.
    ''' </summary>
    Private Sub MFConv_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'To avoid the double launchings of this Multi-File-Converter
        AppMutex = New Mutex(False, AppName)
        If Not AppMutex.WaitOne(0, False) Then
            MessageBox.Show("The Application is already running", "Error", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
            Return

        End If

        Default_Path = "C:\Documents and Settings\All Users\Documents"
        ' Setting the index fires CBEtoAConstant_SelectedIndexChanged, the only place EAfactor is
        ' assigned. Until it runs EAfactor is 0 and every energy would come out 0.
        CBEtoAConstant.SelectedIndex = 0    'selects "12398.52[eV s]" for EtoA Constant
        ' This fires RButSelectRexFormat_CheckedChanged, which sets Flg_SaveFileFormat to 1. If
        ' the flag stayed 0, no save branch in ButFileConvert_Click would match and every file
        ' would be listed as "Can Not Save a File".
        RButSelectRexFormat.Checked = True  'selects "Rex Format [*.ex3] for Save File Format
        CBAbsAtom.SelectedIndex = 25        'selects "Ni for default Absorption Atom"
        CBEdge.SelectedIndex = 0            'selects "K for default Absorption Atom Edge"

        ' Set directly because RButAngleObs, not RButAngleCalc, starts checked in the designer, so
        ' no CheckedChanged event sets this flag.
        Flg_Angle = 0                       'selects "Angle(obs)" for Angle data
        Flg_Mode = 0                        'selects "Transmission" for Detection Mode
        CBoverwrite.Checked = False         'set Checkbox for ”Over Write” to off-check.
        ' The box is already unchecked from the designer, so the line above raises no
        ' CheckedChanged event and the flag must be set here.
        Flg_OverWrite = 0                   'selects "OverWrite Mode = off" for Save Mode
        ' This box starts unchecked, so setting it fires CBSaveSameFolder_CheckedChanged, which
        ' sets Flg_SaveFolder and the folder controls as well.
        CBSaveSameFolder.Checked = True     'set Checkbox for ”Save to the same file” to Checked.
        Flg_SaveFolder = 0                  'selects "Save files to same folder as Data of PF" for Save Folder
        TbSaveFolder.Enabled = False        'set TexBox for SaveFolder to disable.
        ButSaveFolder.Enabled = False       'set Button for SaveFolder to disable.
        ProgBar.Visible = False             'set ProgressBar to hidden-view
        ButAddFiles.Enabled = False
        LblConverting.Visible = False
        ButFileConvert.Enabled = False


    End Sub

#Region " Open Files "

    ''' <summary>
    ''' Select Files replaces the list. Derived formats (.ex3, .rex, .intp, .qc, .sm, .mt) are
    ''' dropped without being counted. ".qd" files get Flg_qdFile 0 and every other name gets 1,
    ''' which decides how the output name is built.
    ''' </summary>
    Private Sub ButSelectFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButSelectFiles.Click

        If Cur_Path_Param = "" Then
            Cur_Path_Param = Default_Path
        End If

        If Directory.Exists(Cur_Path_Param) = False Then
            Cur_Path_Param = Default_Path
        End If

        Dim dlg As New OpenFileDialog
        Dim buf, Cutbuf As String
        Dim i As Integer

        ' ----- Setting of Dialog Box
        '1------If set to only "*.qd" file, limit of file choice mode should be set only *.qd or 
        '               Cut off "sm.qd" files by code here
        dlg.Filter = "QXAFS-Data file(*.qd)|*.qd|all files(*.*)|*.*"
        '2------Default Dialog Path
        dlg.InitialDirectory = Cur_Path_Param
        '3------To allow selection of multi files at once.
        dlg.Multiselect = True
        '-----Ending of Setting of Dialog Box

        ' ----- When Selecting file is OK
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

            'ReadFileName and saving file name is erassed at first
            Array.Clear(ReadFileName, 0, 1000)
            Array.Clear(SaveFileName, 0, 1000)

            '****Counting Numbers of Selected qd Files

            i = 0
            For Each buf In dlg.FileNames
                'If "**sm.qd" is followed after "Integration FileName", so it should be cut off
                Cutbuf = Trim(buf)
                If Strings.Right(Cutbuf, 4) = ".ex3" Then
                ElseIf Strings.Right(Cutbuf, 4) = ".rex" Then
                ElseIf Strings.Right(Cutbuf, 5) = ".intp" Then
                ElseIf Strings.Right(Cutbuf, 3) = ".qc" Then
                ElseIf Strings.Right(Cutbuf, 3) = ".sm" Then
                ElseIf Strings.Right(Cutbuf, 3) = ".mt" Then
                ElseIf Strings.Right(Cutbuf, 3) = ".qd" Then
                    ReadFileName(i) = Trim(Cutbuf)
                    Flg_qdFile(i) = 0
                    i = i + 1
                Else
                    ReadFileName(i) = Trim(Cutbuf)
                    Flg_qdFile(i) = 1
                    i = i + 1
                End If
                ' 1000 matches the 0-999 bounds of ReadFileName, SaveFileName and Flg_qdFile.
                If i = 1000 Then
                    MessageBox.Show("Can not Convert more than 1000 files at once", "Too many files", _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit For
                End If
            Next buf
            NumFiles = i

            'see if there is no file read
            If i = 0 Then
                StrReadFileNames = "No Data"
                TbFileNames.Text = StrReadFileNames
                Exit Sub
            End If

            'In case readout file is exist, files' name are contracted to a string.
            StrReadFileNames = Trim(ReadFileName(0)) + vbNewLine
            For i = 1 To NumFiles - 1
                StrReadFileNames = StrReadFileNames + Trim(ReadFileName(i)) + vbNewLine
            Next i

            'Selected Files' Name are displayed on the window
            TbFileNames.Text = StrReadFileNames

            'Enable "Add Files" and "Start Converting"
            ButAddFiles.Enabled = True
            ButFileConvert.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' New files are appended from index NumFiles, so a file picked again appears twice and is
    ''' converted twice.
    ''' </summary>
    Private Sub ButAddFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButAddFiles.Click

        'the same as Selecting Files action

        If Cur_Path_Param = "" Then
            Cur_Path_Param = Default_Path
        End If

        If Directory.Exists(Cur_Path_Param) = False Then
            Cur_Path_Param = Default_Path
        End If

        Dim dlg As New OpenFileDialog
        Dim buf, Cutbuf As String
        Dim i As Integer

        ' ----- Setting of Dialog Box
        dlg.Filter = "QXAFS-Data file(*.qd)|*.qd|all files(*.*)|*.*"
        dlg.InitialDirectory = Cur_Path_Param

        dlg.Multiselect = True
        ' ----- Ending of Setting of Dialog Box

        ' ----- When Selecting file is OK
        If dlg.ShowDialog() = DialogResult.OK Then

            i = NumFiles
            For Each buf In dlg.FileNames
                If i = 1000 Then
                    MessageBox.Show("Can not Convert more than 1000 files at once", "Too many files", _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit For
                End If
                'If "**sm.qd" is followed after "Integration FileName", so it should be cut off
                Cutbuf = Trim(buf)
                If Strings.Right(Cutbuf, 4) = ".ex3" Then
                ElseIf Strings.Right(Cutbuf, 4) = ".rex" Then
                ElseIf Strings.Right(Cutbuf, 5) = ".intp" Then
                ElseIf Strings.Right(Cutbuf, 3) = ".qc" Then
                ElseIf Strings.Right(Cutbuf, 3) = ".sm" Then
                ElseIf Strings.Right(Cutbuf, 3) = ".mt" Then
                ElseIf Strings.Right(Cutbuf, 3) = ".qd" Then
                    ReadFileName(i) = buf
                    Flg_qdFile(i) = 0
                    i = i + 1
                Else
                    ReadFileName(i) = buf
                    Flg_qdFile(i) = 1
                    i = i + 1
                End If
            Next buf
            NumFiles = i

            'see if there is no file read
            If i = 0 Then
                StrReadFileNames = "No Data"
            Else
                'In case readout file is exist, files' name are contracted to a string.
                StrReadFileNames = Trim(ReadFileName(0)) + vbNewLine
                For i = 1 To NumFiles - 1
                    StrReadFileNames = StrReadFileNames + Trim(ReadFileName(i)) + vbNewLine
                Next i
            End If

            'Selected Files Name are displayed on the window
            TbFileNames.Text = StrReadFileNames

            'Enable "Add Files" and "Start Converting"
            ButAddFiles.Enabled = True
            ButFileConvert.Enabled = True

        End If

    End Sub

#End Region

#Region " File Convert "
    Private Sub ButFileConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButFileConvert.Click

        Dim i As Integer
        Dim StrSaveFileNames As String

        'If you want to save to "Ex3" file format, Absorption Atom and Edge should be selected.
        If Flg_SaveFileFormat = 1 Then
            Try
                AbsAtom = Trim(CBAbsAtom.Text)
            Catch ex As Exception
                MessageBox.Show("select the Absorption Atom", "Atom unselected", _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End Try

            Try
                AbsEdge = Trim(CBEdge.Text)
            Catch ex As Exception
                MessageBox.Show("select the Edge", "Edge unselected", _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End Try
        End If

        ' Measure_Mode is written into the ex3 header as *EX_MEASURE.
        Select Case Flg_Mode
            Case 0
                Measure_Mode = "Transmission"
            Case 1
                Measure_Mode = "Fluorescence"
            Case Else
                MessageBox.Show("select the detection mode", "mode unselected", _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
        End Select

        'Convert Button is disabled when getting the single conversion action
        GBFileConvert.Enabled = False
        ButFileConvert.Enabled = False
        ButSelectFiles.Enabled = False
        ButAddFiles.Enabled = False
        CBoverwrite.Enabled = False
        CBAbsAtom.Enabled = False
        CBEdge.Enabled = False
        OptionToolStripMenuItem.Enabled = False

        'String for Converted data file names is erassed at first
        StrSaveFileNames = ""

        TbSaveFileNames.Clear()

        LblConverting.Text = "Now Converting " + Trim(CStr(NumFiles)) + " files... Please wait"
        LblConverting.Visible = True
        Application.DoEvents()

        ProgBar.Visible = True
        ProgBar.Minimum = 0
        ' With a single file, or none, Minimum and Maximum are both 0. The loop sets Value to at
        ' most NumFiles - 1, which never passes Maximum.
        ProgBar.Maximum = Math.Max(NumFiles - 1, 0)
        ProgBar.Value = 0

        ' Exactly one line is appended for each input file, whether it succeeds or not, so row n
        ' of TbSaveFileNames matches row n of TbFileNames.
        For i = 0 To NumFiles - 1

            ' Each step clears its own flag to 0 only on success, so all four flags are reset to 1
            ' before each file. Otherwise a flag left at 0 by the previous file would make a
            ' failed step look successful.
            Flg_ReadRawData = 1
            Flg_CalcEnergy = 1
            Flg_CalcMt = 1
            Flg_SaveData = 1

            'erase converted data
            Array.Clear(Angle, 0, DataPoints)
            Array.Clear(I0, 0, DataPoints)
            Array.Clear(It, 0, DataPoints)
            Array.Clear(Energy, 0, DataPoints)
            Array.Clear(Mt, 0, DataPoints)

            ' BL_Dcryst and the header fields are module-level and are overwritten by each read.
            ' The energy scale and the ex3 header of a saved file therefore come from the file
            ' just read.
            ReadRawData(ReadFileName(i))

            'If Flg_ReadRawData = 0, reading data from qd success
            If Flg_ReadRawData = 0 Then

                'Begin Calclation of Energy from Angle
                CalcEnergy()

                'If Flg_CalcEnergy = 0, calclation of Energy success
                If Flg_CalcEnergy = 0 Then

                    'Begin Calclation of Absorption coefficient
                    CalcMt()

                    'If Flg_CalcMt = 0, calclation of Absorption coefficient success
                    If Flg_CalcMt = 0 Then

                        'Saving converted data to the "s.m.ex3" file to the directory same as "s.m.qd" 
                        Select Case Flg_SaveFolder
                            Case 0
                                Select Case Flg_SaveFileFormat
                                    Case 1
                                        SaveData(ReadFileName(i), DataPoints, Flg_qdFile(i), SaveFileName(i))
                                    Case 2
                                        SaveMtFile(ReadFileName(i), DataPoints, Flg_qdFile(i), SaveFileName(i))
                                End Select

                                'Saving converted data to the "s.m.ex3" file to the directory you’ve selected to save
                            Case 1
                                Select Case Flg_SaveFileFormat
                                    Case 1
                                        SaveDataToOtherFolder(ReadFileName(i), DataPoints, Flg_qdFile(i), SaveFileName(i))
                                    Case 2
                                        SaveMtFileToOtherFolder(ReadFileName(i), DataPoints, Flg_qdFile(i), SaveFileName(i))
                                End Select
                        End Select

                        'If Flg_SaveData = 0, saving of converted data success
                        If Flg_SaveData = 0 Then
                            StrSaveFileNames = StrSaveFileNames + Trim(SaveFileName(i)) + vbNewLine
                        ElseIf Flg_SaveData = 2 Then
                            StrSaveFileNames = StrSaveFileNames + "Same file name exists, Skipped" + vbNewLine
                        Else
                            StrSaveFileNames = StrSaveFileNames + "Can Not Save a File" + vbNewLine
                        End If
                    Else
                        StrSaveFileNames = StrSaveFileNames + "File Convert Error(Can not convert I0 and I to Mt or Mf)" + vbNewLine
                    End If
                Else
                    StrSaveFileNames = StrSaveFileNames + "File Convert Error(Can not convert Angle to Energy)" + vbNewLine
                End If
            Else
                StrSaveFileNames = StrSaveFileNames + "File Convert Error(Can not Read File)" + vbNewLine
            End If

            'ProgressBar offer information of how this program working
            ProgBar.Value = i
            Application.DoEvents()

        Next i

        'Saved Files' Name are Displayed on the window 
        TbSaveFileNames.Text = StrSaveFileNames

        'Setting of "Convert Button" is returned(clicable)
        GBFileConvert.Enabled = True
        ButFileConvert.Enabled = True
        ButSelectFiles.Enabled = True
        ButAddFiles.Enabled = True
        CBoverwrite.Enabled = True
        CBAbsAtom.Enabled = True
        CBEdge.Enabled = True
        OptionToolStripMenuItem.Enabled = True
        ProgBar.Visible = False
        LblConverting.Visible = False

        'erase converted data
        Array.Clear(Angle, 0, 8912)
        Array.Clear(I0, 0, 8912)
        Array.Clear(It, 0, 8912)
        Array.Clear(Energy, 0, 8912)
        Array.Clear(Mt, 0, 8912)

    End Sub

#Region " Reading Raw Data "

    ''' <summary>
    ''' Flg_ReadRawData stays at 1 on every early exit; only the last line of this method sets it to
    ''' 0. A file that FileOpen cannot open is reported as a read failure before the StreamReader is
    ''' created. FileClose() with no argument closes every file opened through FileOpen.
    ''' </summary>
    Private Sub ReadRawData(ByVal Name As String)

        Dim buf As String
        Dim i, FileNumber As Integer       'Counter, File refer number
        Dim stm As StreamReader          'Class for reading raw data

        '*****  Open the Data file.
        Try
            FileNumber = FreeFile()
            FileOpen(FileNumber, Name, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        Catch ex As Exception
            FileClose()         'Close the Data file
            Exit Sub

        End Try

        stm = New StreamReader(Name)

        '*****  Wait to read Header.
        Do
            buf = stm.ReadLine()

            'Avoid Endless roop at end of file
            If stm.Peek() < 0 Then
                stm.Close()
                FileClose()                     'Close the qd file
                Exit Sub
            End If

        Loop While Len(Trim(buf)) = 0

        'Check the Problem of not-standart qd file
        If Trim(Mid(buf, 1, 7)) <> "9809" Then
            stm.Close()
            FileClose()                         'Close the qd file
            Exit Sub
        End If

        'Get the reading position to next line.
        Try
            buf = stm.ReadLine()

            '*****  For reading of Sample name, Date, Monochomator X'tal
            'Reading of a file name
            Header_FileName = Mid(buf, 1, 16)

            'Reading of monthmentation Date and Time
            Header_Date = "20" & Trim(Mid(buf, 18, 8).Replace(".", "-"))
            ' A colon at column 31 means the time is 4 characters wide, otherwise 5. ":00" is
            ' appended as seconds.
            If Mid(buf, 31, 1) = ":" Then
                Header_Time = Mid(buf, 27, 4) & ":00"
            Else
                Header_Time = Mid(buf, 27, 5) & ":00"
            End If

            ' This skips to the fifth header line, which holds the crystal name in columns 8-21
            ' and d in columns 27-36. If CDbl fails, the Catch below fails the read.
            buf = stm.ReadLine()
            buf = stm.ReadLine()
            buf = stm.ReadLine()

            Header_Mono = Trim(Mid(buf, 8, 14))
            BL_Dcryst = CDbl(Trim(Mid(buf, 27, 10)))
            ' The header holds d; 2D is written as twice d with six decimals, so d 3.13551 gives
            ' "6.271020".
            Header_2D = Trim(Format(BL_Dcryst * 2, "##.#####0"))         'Reading of 2d lattice length of Si mono

            buf = stm.ReadLine()

            'Set the reading position to next line.
            '*****Search for the begining of Data.
            'Data table is begun from "Offset" on line.
            Do
                buf = stm.ReadLine()
            Loop While buf IsNot Nothing AndAlso Trim(Mid(buf, 1, 10)) <> "Offset"

        Catch ex As Exception
            stm.Close()
            FileClose()                         'Close the qd file
            Exit Sub
        End Try

        '*****Read the Data table line by line.
        Do
            buf = stm.ReadLine()

            'Avoid Endless roop at end of file
            If stm.Peek() < 0 Then
                stm.Close()
                FileClose()                     'Close the qd file
                Exit Sub
            End If

        Loop While Len(Trim(buf)) = 0
        'Primarily "do...loop while" is used to avoid a line after rawdata which doesn't corresponding to rawdata.

        i = 0               'set sequensial number for erasing before reading a row data

        'In case of correctly reading Array
        Try

            '------Begin reading rawdata ------
            Do

                'Assinge Numbers by avoiding an irregular blank line(ex. final linefeed code)
                If Len(buf) <> 0 Then   'in case of not having Length,avoid the error

                    'Check the Monitor value, if the macro is measureing the opposite holizontal coordinate,
                    'for glancing angle X-roy rocking curve measurement for example,
                    'Reading of Angle should be corrected by GonioAngle
                    Select Case Flg_Angle

                        Case 0          'Angle(obs)
                            Angle(i) = CDbl(Trim(Mid(buf, 11, 10)))

                        Case 1          'Angle(calc)
                            Angle(i) = CDbl(Trim(Mid(buf, 1, 10)))

                        Case Else
                            'Flg_Angle is invalid
                            stm.Close()
                            FileClose()
                            Exit Sub
                    End Select

                    I0(i) = CDbl(Trim(Mid(buf, 31, 10)))
                    It(i) = CDbl(Trim(Mid(buf, 41, 10)))
                    ' The arrays hold 8912 points (indices 0-8911). A longer table throws
                    ' IndexOutOfRangeException and the whole read fails.
                    i = i + 1             'count data points

                End If

                'Avoid Endless Roop at end of file
                If stm.Peek() < 0 Then
                    Exit Do
                End If

                'CurrentLine is bottom line, screen over
                buf = stm.ReadLine()

                ' A line consisting of Chr(26) ends the table the same way end of file does.
                If Trim(buf) = Chr(26) Then   'break One more time by reading final EOF mark
                    Exit Do
                End If

            Loop
            '------End of "Do Loop"

            'If Not quit by the "if..then..EXIT do" romp, stream should be reset
        Catch ex As Exception
            stm.Close()
            FileClose()
            Exit Sub
        End Try

        '******  Close the Data file
        stm.Close()
        FileClose()

        ' Set only after a complete read, so a failed read leaves DataPoints at the previous
        ' file's count.
        DataPoints = i
        Flg_ReadRawData = 0     'Successfully read Rawdata

    End Sub

#End Region

#Region " Calclate Energy from Angle "

    ''' <summary>
    ''' Flg_CalcEnergy is cleared only if the whole loop completes.
    ''' </summary>
    Private Sub CalcEnergy()

        Dim i As Integer = 0

        Try
            For i = 0 To DataPoints - 1
                Energy(i) = cAtoE(Angle(i))
            Next i
            'Successfully calclated energy
        Catch ex As Exception
            Exit Sub
        End Try

        Flg_CalcEnergy = 0

    End Sub

#End Region

#Region " Calclate Mt from I0 and It "

    ''' <summary>
    ''' Transmission gives -Ln(It/I0): I0 1000 and It 368 give -Ln(0.368) ≈ 1.000. Fluorescence
    ''' gives It/I0, so the same counts give 0.368. Double division by zero and Log of zero or of a
    ''' negative ratio return infinities or NaN, not exceptions, so such points stay in Mt instead
    ''' of failing the file.
    ''' </summary>
    Private Sub CalcMt()

        Dim i As Integer = 0

        Try
            Select Case Flg_Mode
                Case 0           'When "Transmission" is selected
                    'Mt = -Ln(It/I0)
                    For i = 0 To DataPoints - 1
                        Mt(i) = -Log(It(i) / I0(i))
                    Next i

                Case 1           'When "Fluorescence" is selected
                    'Mt = It/I0
                    For i = 0 To DataPoints - 1
                        Mt(i) = It(i) / I0(i)
                    Next i

                Case Else
                    Exit Sub

            End Select
        Catch ex As Exception
            Exit Sub
        End Try

        Flg_CalcMt = 0

    End Sub

#End Region

#Region " Saving Converted Data in "

    ''' <summary>
    ''' Flg 0 means the name ends in ".qd": its last 3 characters become ".ex3", so "scan\s1.qd"
    ''' gives "scan\s1.ex3". For Flg 1 the name is scanned back from the end. If a "\" comes before
    ''' any ".", the file name has no dot and ".ex3" is appended. Otherwise, at the last ".", the
    ''' tail is rewritten with "_" in place of ".".
    ''' </summary>
    Private Sub SaveData(ByVal Name As String, ByVal Points As Integer, ByVal Flg As Integer, ByRef SaveName As String)

        Dim i As Integer
        Dim FileNumber As Integer
        Dim j As Integer
        Dim Moji As String

        Select Case Flg

            'Add “.ex3” to the file name of s.m.qd (for “.qd” file format)
            Case 0
                SaveName = Mid(Name, 1, Len(Name) - 3) & ".ex3"

                'If s.m do not have “.qd” in the end of its name,
                'replace “.” to “_” or add “.ex3” after the name (for “Dat format” file)
            Case 1
                For j = Len(Name) To 1 Step -1
                    Moji = Mid(Name, j, 1)
                    If Moji = IO.Path.DirectorySeparatorChar Then
                        SaveName = Name & ".ex3"
                        Exit For

                    ElseIf Moji = "." Then
                        If Strings.Right(Trim(Name), 3) = ".qd" Then
                            SaveName = Mid(Name, 1, j - 1) & ".ex3"

                        Else
                            ' Strings.Replace with a start position returns only the part from
                            ' that position on, so prefix plus result rebuilds the whole name.
                            ' "scan\s1.dat" gives "scan\s1" & "_dat" and is saved as
                            ' "scan\s1_dat.ex3".
                            SaveName = Mid(Name, 1, j - 1) _
                            & Replace(Name, ".", "_", j, , CompareMethod.Binary) & ".ex3"
                        End If
                        Exit For
                    End If
                Next

        End Select

        ' With overwrite off, an existing target is left untouched and Flg_SaveData = 2 is
        ' reported as skipped. Duplicate entries in the file list resolve to the same name, so the
        ' second copy is skipped unless overwrite is on.
        If Flg_OverWrite = 0 Then
            If File.Exists(SaveName) Then
                Flg_SaveData = 2
                FileClose()
                Exit Sub
            End If
        End If

        CreatEx3Header(AbsAtom, AbsEdge)
        ' CreatEx3Header ends every line with vbNewLine. Print adds no newline, and the
        ' PrintLine() after it leaves one blank line before [EX_BEGIN].

        FileNumber = FreeFile()
        Try
            FileOpen(FileNumber, SaveName, OpenMode.Output)
        Catch ex As Exception
            Exit Sub
        End Try

        'files up to "[ex_begin]"
        Print(FileNumber, Ex3_Header)
        PrintLine(FileNumber)
        PrintLine(FileNumber, "[EX_BEGIN]")

        'Write Absorption values
        For i = 0 To Points - 1
            ' Energy is written with 8 decimals and Mt starts at column 17. 9509.1 and 1.0 give
            ' "9509.10000000", padded to column 17, then "1.00000000". Energies with up to 6
            ' integer digits stay left of column 17.
            PrintLine(FileNumber, Format(Energy(i), "######.00000000"), TAB(17), Format(Mt(i), "0.00000000"))
        Next i

        'Write [ex_end]
        PrintLine(FileNumber)
        PrintLine(FileNumber, "[EX_END]")
        'Close File
        FileClose()

        Flg_SaveData = 0

    End Sub

    ''' <summary>
    ''' Same naming and overwrite rules as SaveData, but with ".mt". The file holds only the
    ''' two-column table, with no header or markers.
    ''' </summary>
    Private Sub SaveMtFile(ByVal Name As String, ByVal Points As Integer, ByVal Flg As Integer, ByRef SaveName As String)

        Dim i As Integer
        Dim FileNumber As Integer
        Dim j As Integer
        Dim Moji As String

        Select Case Flg

            'Add “.mt” to the file name of s.m.qd (for “.qd” file format)
            Case 0
                SaveName = Mid(Name, 1, Len(Name) - 3) & ".mt"

                'If s.m do not have “.qd” in the end of its name,
                'replace “.” to “_” or add “.mt” after the name (for “Dat format” file)
            Case 1
                For j = Len(Name) To 1 Step -1
                    Moji = Mid(Name, j, 1)
                    If Moji = IO.Path.DirectorySeparatorChar Then
                        SaveName = Name & ".mt"
                        Exit For

                    ElseIf Moji = "." Then
                        If Strings.Right(Trim(Name), 3) = ".qd" Then
                            SaveName = Mid(Name, 1, j - 1) & ".mt"

                        Else
                            SaveName = Mid(Name, 1, j - 1) _
                            & Replace(Name, ".", "_", j, , CompareMethod.Binary) & ".mt"
                        End If
                        Exit For
                    End If
                Next

        End Select

        If Flg_OverWrite = 0 Then
            If File.Exists(SaveName) Then
                Flg_SaveData = 2
                FileClose()
                Exit Sub
            End If
        End If

        FileNumber = FreeFile()
        Try
            FileOpen(FileNumber, SaveName, OpenMode.Output)
        Catch ex As Exception
            Exit Sub
        End Try

        'Write Absorption values
        For i = 0 To Points - 1
            PrintLine(FileNumber, Format(Energy(i), "######.00000000"), TAB(17), Format(Mt(i), "0.00000000"))
        Next i

        FileClose()

        Flg_SaveData = 0

    End Sub

    ''' <summary>
    ''' Same output as SaveData, but the name is built from the part after the last "\" and placed
    ''' in SaveFilePath. A name with no "\" returns before Flg_SaveData is set, so it is listed as
    ''' "Can Not Save a File".
    ''' </summary>
    Private Sub SaveDataToOtherFolder(ByVal Name As String, ByVal Points As Integer, ByVal Flg As Integer, ByRef SaveName As String)

        Dim Ex3FileName As String = Nothing
        Dim i As Integer
        Dim FileNumber As Integer
        Dim j As Integer
        Dim Moji As String


        '' *** From Name(qd File Name full path), rip Ex3_file Name
        j = Len(Name)
        Do While j >= 1
            Moji = Mid(Name, j, 1)
            If Moji = IO.Path.DirectorySeparatorChar Then
                Ex3FileName = Mid(Name, j + 1)
                Exit Do

                'If there is no "\" separated, just skip this routin.
            ElseIf j = 1 Then
                Exit Sub
            End If

            j = j - 1
        Loop

        Select Case Flg

            'Add “.ex3” to the file name of s.m.qd (for “.qd” file format)
            Case 0
                Ex3FileName = Mid(Ex3FileName, 1, Len(Ex3FileName) - 3) & ".ex3"

                'If s.m do not have “.qd” in the end of its name,
                'replace “.” to “_” or add “.ex3” after the name (for “Dat format” file)
            Case 1
                ' Here Flg 1 works on the bare file name. If it has no "." anywhere, ".ex3" is
                ' appended when the scan reaches the first character. "run5" gives "run5.ex3" and
                ' "s1.dat" gives "s1_dat.ex3".
                j = Len(Ex3FileName)

                Do While j >= 1     'To rip "... .blahblah" to "..._blahblah"
                    Moji = Mid(Ex3FileName, j, 1)

                    'If "." is just beside "\", qd name is head with "."
                    If Moji = "." Then
                        If Strings.Right(Trim(Ex3FileName), 3) = ".qd" Then
                            Ex3FileName = Mid(Ex3FileName, 1, Len(Ex3FileName) - 3) & ".ex3"

                        Else
                            Ex3FileName = Mid(Ex3FileName, 1, j - 1) & Replace(Ex3FileName, ".", "_", j, , CompareMethod.Binary) & ".ex3"
                        End If
                        Exit Do

                        'Else,if there is no "." and filename is head with "mo"
                    ElseIf j = 1 Then
                        Ex3FileName = Ex3FileName & ".ex3"
                    End If

                    j = j - 1
                Loop

        End Select

        ' SaveFilePath is set in ButSaveFolder_Click, or to the shown folder when the same-folder
        ' box is unchecked; text typed into TbSaveFolder later is never read back.
        SaveName = SaveFilePath + "\" + Ex3FileName

        If Flg_OverWrite = 0 Then
            If File.Exists(SaveName) Then
                Flg_SaveData = 2
                FileClose()
                Exit Sub
            End If
        End If

        CreatEx3Header(AbsAtom, AbsEdge)

        FileNumber = FreeFile()
        Try
            FileOpen(FileNumber, SaveName, OpenMode.Output)
        Catch ex As Exception
            Exit Sub
        End Try

        'files up to "[ex_begin]"
        Print(FileNumber, Ex3_Header)
        PrintLine(FileNumber)
        PrintLine(FileNumber, "[EX_BEGIN]")

        'Write Absorption values
        For i = 0 To Points - 1
            PrintLine(FileNumber, Format(Energy(i), "######.00000000"), TAB(17), Format(Mt(i), "0.00000000"))
        Next i

        'Write [ex_end]
        PrintLine(FileNumber)
        PrintLine(FileNumber, "[EX_END]")

        FileClose()

        Flg_SaveData = 0

    End Sub

    ''' <summary>
    ''' Same as SaveDataToOtherFolder but for ".mt" files, written without a header.
    ''' </summary>
    Private Sub SaveMtFileToOtherFolder(ByVal Name As String, ByVal Points As Integer, ByVal Flg As Integer, ByRef SaveName As String)

        Dim i As Integer
        Dim FileNumber As Integer
        Dim j As Integer
        Dim Moji As String
        Dim MtFileName As String = Nothing

        '' *** From Name(qd File Name full path), rip Mt_file Name
        j = Len(Name)
        Do While j >= 1
            Moji = Mid(Name, j, 1)
            If Moji = IO.Path.DirectorySeparatorChar Then
                MtFileName = Mid(Name, j + 1)
                Exit Do

                'If there is no "\" separated, just skip this routin.
            ElseIf j = 1 Then
                Exit Sub
            End If

            j = j - 1
        Loop

        Select Case Flg

            'Add “.mt” to the file name of s.m.qd (for “.qd” file format)
            Case 0
                MtFileName = Mid(MtFileName, 1, Len(MtFileName) - 3) & ".mt"

                'If s.m do not have “.qd” in the end of its name,
                'replace “.” to “_” or add “.mt” after the name (for “Dat format” file)
            Case 1
                j = Len(MtFileName)

                Do While j >= 1     'To rip "... .blahblah" to "..._blahblah"
                    Moji = Mid(MtFileName, j, 1)

                    'If "." is just beside "\", qd name is head with "."
                    If Moji = "." Then
                        If Strings.Right(Trim(MtFileName), 3) = ".qd" Then
                            MtFileName = Mid(MtFileName, 1, Len(MtFileName) - 3) & ".mt"

                        Else
                            MtFileName = Mid(MtFileName, 1, j - 1) & Replace(MtFileName, ".", "_", j, , CompareMethod.Binary) & ".mt"
                        End If
                        Exit Do

                        'Else,if there is no "." and filename is head with "mo"
                    ElseIf j = 1 Then
                        MtFileName = MtFileName & ".mt"
                    End If

                    j = j - 1
                Loop

        End Select

        SaveName = SaveFilePath + "\" + MtFileName

        If Flg_OverWrite = 0 Then
            If File.Exists(SaveName) Then
                Flg_SaveData = 2
                FileClose()
                Exit Sub
            End If
        End If

        FileNumber = FreeFile()
        Try
            FileOpen(FileNumber, SaveName, OpenMode.Output)
        Catch ex As Exception
            Exit Sub
        End Try

        'Write Absorption values
        For i = 0 To Points - 1
            PrintLine(FileNumber, Format(Energy(i), "######.00000000"), TAB(17), Format(Mt(i), "0.00000000"))
        Next i

        FileClose()

        Flg_SaveData = 0

    End Sub

#End Region

#Region " Converting Raw Data "

    ''' <summary>
    ''' Bragg relation E = EAfactor / (2 d sin θ), with the angle in degrees and BL_Dcryst as d from
    ''' the file header. For EAfactor 12398.52, d 3.1356 and 12 degrees: sin = 0.20791 and 2 ×
    ''' 3.1356 × 0.20791 = 1.30385, so E ≈ 9509.1 eV. An angle of 0 makes the divisor 0, which in
    ''' Double gives Infinity rather than an exception.
    ''' </summary>
    Private Function cAtoE(ByVal angle As Double) As Double

        'This is original formula
        'BL_Dcryst*2 = 2D[]  EAfactor = Planc Constant * Light Speed = h * c
        cAtoE = EAfactor / (2 * BL_Dcryst * Sin(angle / 180 * PI))

    End Function

    ''' <summary>
    ''' Keys are written in a fixed order, and fields this program has no value for are written
    ''' empty. Values come from the header fields set by the last ReadRawData call and from
    ''' Measure_Mode set in ButFileConvert_Click.
    ''' </summary>
    Private Sub CreatEx3Header(ByVal Atom As String, ByVal Edge As String)

        Ex3_Header = "[EX_DATA]" + vbNewLine

        Ex3_Header = Ex3_Header + "*DATE=" + Header_Date + "[" + Header_Time + "]" + vbNewLine

        Ex3_Header = Ex3_Header + "*EX_SAMPLE=" + Header_FileName + vbNewLine

        Ex3_Header = Ex3_Header + "*EX_ATOM=" + Trim(Atom) + vbNewLine
        Ex3_Header = Ex3_Header + "*EX_EDGE=" + Trim(Edge) + vbNewLine

        'default header(make it null)
        Ex3_Header = Ex3_Header + "*EX_COMMENT=" & vbNewLine
        Ex3_Header = Ex3_Header + "*EX_GONIO=" & vbNewLine
        Ex3_Header = Ex3_Header + "*EX_ATTACHIMENT=" & vbNewLine
        Ex3_Header = Ex3_Header + "*EX_TARGET=" & vbNewLine
        Ex3_Header = Ex3_Header + "*EX_FILAMENT=" & vbNewLine

        Ex3_Header = Ex3_Header + "*EX_MEASURE=" + Trim(Measure_Mode) + vbNewLine
        Ex3_Header = Ex3_Header + "*EX_I0_DETECTOR=" + vbNewLine
        Ex3_Header = Ex3_Header + "*EX_I_DETECTOR=" + vbNewLine

        Ex3_Header = Ex3_Header + "*EX_CRYSTAL= " + Header_Mono + vbNewLine
        Ex3_Header = Ex3_Header + "*EX_2D=" + Header_2D + vbNewLine

        Ex3_Header = Ex3_Header + "*EX_KV=" + vbNewLine
        Ex3_Header = Ex3_Header + "*EX_MA=" + vbNewLine
        Ex3_Header = Ex3_Header + "*EX_SLIT_DS=" + vbNewLine
        Ex3_Header = Ex3_Header + "*EX_SLIT_RS=" + vbNewLine
        Ex3_Header = Ex3_Header + "*EX_SLIT_H=" + vbNewLine
        Ex3_Header = Ex3_Header + "*EX_REPEAT=" + vbNewLine

        Ex3_Header = Ex3_Header + "*EX_AREA1=" + vbNewLine
        Ex3_Header = Ex3_Header + "*EX_AREA2=" + vbNewLine
        Ex3_Header = Ex3_Header + "*EX_AREA3=" + vbNewLine
        Ex3_Header = Ex3_Header + "*EX_AREA4=" + vbNewLine
        Ex3_Header = Ex3_Header + "*EX_AREA5=" + vbNewLine

    End Sub

#End Region

#End Region


#Region " Choose EtoAConstant "
    ''' <summary>
    ''' EAfactor is hc in eV·Å, so with d in ångström the energy comes out in eV. Item 0 maps to
    ''' 12398.52 and item 1 to 12398.1.
    ''' </summary>
    Private Sub CBEtoAConstant_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBEtoAConstant.SelectedIndexChanged

        If CBEtoAConstant.SelectedIndex = 0 Then
            EAfactor = 12398.52
        ElseIf CBEtoAConstant.SelectedIndex = 1 Then
            EAfactor = 12398.1
        End If

    End Sub
#End Region

#Region " Choose File Save Way "

    Private Sub CBoverwrite_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBoverwrite.CheckedChanged
        Select Case CBoverwrite.Checked

            Case False
                'Action when unchecked
                Flg_OverWrite = 0

            Case True
                'Action when checked
                Flg_OverWrite = 1

        End Select

    End Sub

    ''' <summary>
    ''' Only RButFluo has a handler. Choosing RButTrans unchecks RButFluo through the radio group,
    ''' which sets Flg_Mode back to 0.
    ''' </summary>
    Private Sub RButFluo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RButFluo.CheckedChanged
        Select Case RButFluo.Checked

            Case False
                'Action when unchecked
                Flg_Mode = 0

            Case True
                'Action when checked
                Flg_Mode = 1

        End Select
    End Sub

#End Region

#Region " Choose Angle Value you want to convert "
    'Condition that one of RadioButton is choosed is required, otherwise both RadButton are unchecked
    Private Sub RButAngleCalc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RButAngleCalc.CheckedChanged
        ' Only RButAngleCalc has a handler. Choosing RButAngleObs unchecks it through the radio
        ' group, which sets Flg_Angle to 0.
        Select Case RButAngleCalc.Checked

            Case False
                'Action when unchecked
                Flg_Angle = 0

            Case True
                'Action when checked
                Flg_Angle = 1


        End Select

    End Sub

#End Region

#Region " To select Folder to Save the Conberetd Data  "

    ''' <summary>
    ''' Unchecked sends output to SaveFilePath, which starts as the folder the text box shows.
    ''' </summary>
    Private Sub CBSaveSameFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBSaveSameFolder.CheckedChanged
        Select Case CBSaveSameFolder.Checked

            Case False
                'Action when unchecked
                Flg_SaveFolder = 1
                TbSaveFolder.Enabled = True
                ButSaveFolder.Enabled = True

                'to Display previous points between , clear it if you don’t want. 
                If TbSaveFolder.TextLength = 0 Then
                    If Cur_Path_Param = "" Then
                        Cur_Path_Param = Default_Path
                    End If
                    TbSaveFolder.Text = Trim(Cur_Path_Param)
                End If
                SaveFilePath = Trim(TbSaveFolder.Text)

            Case True
                'Action when checked
                Flg_SaveFolder = 0
                TbSaveFolder.Enabled = False
                ButSaveFolder.Enabled = False


        End Select
    End Sub

    Private Sub ButSaveFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButSaveFolder.Click

        Dim dlg As New FolderBrowserDialog

        If dlg.ShowDialog() = DialogResult.OK Then
            SaveFilePath = dlg.SelectedPath
            TbSaveFolder.Text = Trim(SaveFilePath)
        End If

    End Sub
#End Region

#Region " Ending of Program "
    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

        AppMutex.Close()
        Dispose()

    End Sub
#End Region

    ''' <summary>
    ''' Unchecking only re-enables the atom and edge boxes. Flg_SaveFileFormat returns to 1 through
    ''' RButSelectRexFormat_CheckedChanged when that button becomes checked.
    ''' </summary>
    Private Sub RButSelectMtFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RButSelectMtFile.CheckedChanged

        If RButSelectMtFile.Checked = True Then
            CBAbsAtom.Enabled = False
            CBEdge.Enabled = False
            Flg_SaveFileFormat = 2

        ElseIf RButSelectMtFile.Checked = False Then
            CBAbsAtom.Enabled = True
            CBEdge.Enabled = True

        End If

    End Sub

    Private Sub RButSelectRexFormat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RButSelectRexFormat.CheckedChanged
        If RButSelectRexFormat.Checked = True Then
            CBAbsAtom.Enabled = True
            CBEdge.Enabled = True
            Flg_SaveFileFormat = 1
        End If
    End Sub
End Class

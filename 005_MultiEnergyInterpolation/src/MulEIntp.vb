' Batch-converts measured scan files onto one common energy grid. At load the user picks an input
' and an output format in a dialog. The user then selects up to 1000 files and reads or builds the
' target grid in IntEnergy. ButInterpolation_Click sends each file through a reader (ReadRawData
' followed by CalcEnergy and CalcMt, or ReadData, or ReadMtData), then CheckFileEnergy,
' NewtonInterpolation and one of six save routines, chosen by output format and target folder.
' Every step works on the shared fixed-size class arrays and reports through an integer flag that
' is set to 1 before the step and cleared to 0 on success, so each stage runs only after the one
' before it cleared its flag.
Imports System.IO
Imports System.Threading

Partial Public Class MulEIntp

#Region "Variable"
    'Path
    Private Cur_Path_Param As String                       'Current Path
    ''' <summary>
    ''' Fallback folder for the file dialogs. The load handler copies Cur_Path_Param into it only
    ''' while it is still empty. Each dialog handler falls back to it when Cur_Path_Param is empty
    ''' or names a folder that no longer exists.
    ''' </summary>
    Private Default_Path As String                         'Default Path
    'Filename
    Private ReadFileName(999) As String                    'number of File Name To Read，Max=1000files
    ''' <summary>
    ''' Filled per file by the save routines through their ByRef SaveName argument, so entry Index
    ''' is the path written for ReadFileName(Index). It is cleared whenever a new selection replaces
    ''' the list.
    ''' </summary>
    Private SaveFileName(999) As String                    'Save File names
    ''' <summary>
    ''' Target folder for the other-folder save routines. Only ButSaveFolder_Click assigns it, and
    ''' while it is empty those routines return without writing anything.
    ''' </summary>
    Private SaveFilePath As String
    'Data
    Private DataPoints As Integer                          'Number of data points
    ''' <summary>
    ''' The per-file arrays share one index from 0 to DataPoints-1 and hold at most 8912 points. A
    ''' file with more data lines makes its reader index past the end; the exception is caught and
    ''' the file counts as unreadable.
    ''' </summary>
    Private Energy(8911) As Double                         'energy
    Private Mt(8911) As Double                             'Mt data
    ''' <summary>
    ''' Indexed by grid position rather than by data point, from 0 to IntDataPoints-1, like the
    ''' other Int_ arrays that the save routines write out.
    ''' </summary>
    Private Int_Mt(8911) As Double                         'Interpotated Normalized Mt
    Private Angle_Obs(8911) As Double
    Private Angle_Cal(8911) As Double
    Private Int_Angle(8911) As Double
    ''' <summary>
    ''' Filled only by ReadRawData from the fourth and fifth fixed-width columns of a PF data line.
    ''' CalcMt combines them into Mt, and each is divided by DwellTime to give the matching _cps
    ''' value.
    ''' </summary>
    Private I0(8911) As Double
    Private It(8911) As Double
    Private I0_cps(8911) As Double
    Private It_cps(8911) As Double
    Private Int_I0_cps(8911) As Double                        'interpolated I0 [cps] = counts per sec
    Private Int_It_cps(8911) As Double
    ''' <summary>
    ''' Third PF column and divisor for the _cps values. In Double arithmetic a zero dwell time
    ''' gives infinite or NaN rates rather than an exception.
    ''' </summary>
    Private DwellTime(8911) As Double

    'Header
    Private PF_Header(100) As String
    ''' <summary>
    ''' Number of PF header lines kept in PF_Header, counting through the line that starts with
    ''' Offset. The PF save routines copy its last four entries back out and then clear that many
    ''' entries.
    ''' </summary>
    Private PF_Header_Line As Integer
    ''' <summary>
    ''' Header_FileName, Header_Date, Header_Time, Header_Mono, Header_2D and Measure_Mode are cut
    ''' from fixed columns of the PF header by ReadRawData, and only CreatEx3Header uses them.
    ''' </summary>
    Private Header_FileName As String
    Private Header_Date As String
    Private Header_Time As String
    Private Header_Mono As String
    Private Header_2D As String
    Private Measure_Mode As String
    ''' <summary>
    ''' Text written in front of the data block of an ex3 output. It is either the input header up
    ''' to [EX_BEGIN], copied by ReadData, or a header built by CreatEx3Header. Both ex3 save
    ''' routines reset it to empty after writing.
    ''' </summary>
    Private Ex3_Header As String
    ''' <summary>
    ''' Read from the fifth PF header line. cAtoE and cEtoA use twice this value, and the doubled
    ''' value is also written as Header_2D.
    ''' </summary>
    Private BL_Dcryst As Double
    'Flag
    Private NumFiles As Integer
    ''' <summary>
    ''' Newline-joined list of the selected paths shown in TbFileNames. It is rebuilt from
    ''' ReadFileName after every selection or addition.
    ''' </summary>
    Private StrReadFileNames As String
    ''' <summary>
    ''' Taken trimmed from TbIdentifier when interpolation starts and inserted after an underscore
    ''' into every output file name.
    ''' </summary>
    Private Identifier As String                           'Identifier of Program
    Private Flg_OverWrite As Integer                       'Overwrite Flag
    Private Flg_SaveFolder As Integer                      'Saving Folder  0: same Folder of ReadFile 1:new Folder
    Private Flg_IntFileRead As Integer                     'ReadInt file Flag 1:default/error 0 Sucessfully read
    ''' <summary>
    ''' From here on the flags use 0 for success. ButInterpolation_Click sets Flg_ReadData,
    ''' Flg_CheckFileEnergy, Flg_Interpolation and Flg_SaveData to 1 at the start of each file. A
    ''' step that exits early therefore leaves its flag at 1, and the file's result line names that
    ''' stage.
    ''' </summary>
    Private Flg_ReadData As Integer
    Private Flg_SaveData As Integer                        'Saved data =0 Igonred Flg_Overwrite =2
    Private Flg_CheckFileEnergy As Integer                 'if Flg=1 Out of Range
    Private Flg_Interpolation As Integer
    Private Flg_ReadIntEnergy As Integer
    Private Flg_SelectFile As Integer
    ''' <summary>
    ''' Set per selected file: 0 when the name ends in .qd, 1 for any other name accepted through
    ''' the all-files filter. The save routines read it only for PF input, to pick their naming
    ''' rule.
    ''' </summary>
    Private Flg_qdFile(999) As Integer
    ''' <summary>
    ''' Flg_ReadRawData, Flg_CalcEnergy and Flg_CalcMt chain the three PF input steps. Each is set
    ''' to 1 just before its step runs and checked right after it.
    ''' </summary>
    Private Flg_ReadRawData As Integer
    Private Flg_CalcEnergy As Integer
    Private Flg_CalcMt As Integer
#End Region
#Region "Event Area"
    'Avoid Two or Multiple to launch
    Private Shared AppMutex As Mutex                       'Mutex Object
    ''' <summary>
    ''' Name of the system-wide mutex. Any process that already holds a mutex of this name makes a
    ''' new instance stop during load.
    ''' </summary>
    Private Shared AppName As String =
                               "MutexMultiEnergyInterpolation"
    ''' <summary>
    ''' Takes the single-instance mutex and puts the controls and flags into their starting state.
    ''' It then forces the user through the format dialog before the main form can be used.
    ''' Flg_IntFileRead and Flg_SelectFile start at 1, so interpolation stays disabled until both a
    ''' grid and a file list exist.
    ''' </summary>
    Private Sub MulEIntp_Load(sender As System.Object,
                               e As System.EventArgs) Handles MyBase.Load
        'Mutex check
        'Create mutex instance
        AppMutex = New Mutex(False, AppName)
        'Wait the Process
        If AppMutex.WaitOne(0, False) = False Then
            'If ALready Running
            MessageBox.Show("The Application is already running",
                            "Error", MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            'End The Application
            Application.Exit()
            ' Application.Exit only asks the message loops to stop. Return keeps the rest of the
            ' load handler from running in the instance that is shutting down.
            Return
        End If
        'Initialize the buttons availability
        ButSelectFiles.Enabled = True
        ButAddFiles.Enabled = False
        ' Default_Path is set only once, to whatever Cur_Path_Param holds at first load. Later
        ' dialogs fall back to that value.
        If Default_Path = "" Then Default_Path = Cur_Path_Param
        'Initialize OverWrite selection
        CBoverwrite.Checked = False
        Flg_OverWrite = 0
        'Initialize Identifier
        TbIdentifier.Text = "intp"
        ' Flg_IntFileRead 1 means no usable grid yet. ButInterpolation_Click refuses to run until
        ' a grid read or a grid build clears it.
        Flg_IntFileRead = 1
        Flg_SelectFile = 1
        'Initialize Save Folder
        CBSaveSameFolder.Checked = True
        Flg_SaveFolder = 0
        TbSaveFolder.Enabled = False
        ButSaveFolder.Enabled = False
        'Initialize while interpolation
        LblInterpolation.Visible = False
        ProgBar.Visible = False
        ButInterpolation.Enabled = False
        ButAddFiles.Enabled = False
        'Initialize File Format
        Flg_FileFormat = 1
        Flg_SaveFileFormat = 1
        Flg_ReadIntEnergy = 1

        ' A fresh dialog is created on each pass, and the loop repeats until it returns OK. The
        ' form therefore never finishes loading without a confirmed format choice; closing the
        ' dialog any other way just reopens it.
        Dim MFrm As MEIntSelectF
        Do
            MFrm = New MEIntSelectF
        Loop Until MFrm.ShowDialog() = Windows.Forms.DialogResult.OK
        'Write Input Format 
        Select Case Flg_FileFormat
            ' Format codes used throughout: 0 is PF, 1 is ex3 and 2 is mt. Any other value shows
            ' Error in the label.
            Case 0 : LblInputFormat.Text = ("PF Format")
            Case 1 : LblInputFormat.Text = ("Rex Format (*.ex3)")
            Case 2 : LblInputFormat.Text = ("Mt File (*.mt)")
            Case Else : LblInputFormat.Text = ("Error")
        End Select
        Select Case Flg_SaveFileFormat
            Case 0 : LblOutputFormat.Text = ("PF Format")
            Case 1 : LblOutputFormat.Text = ("Rex Format (*.ex3)")
            Case 2 : LblOutputFormat.Text = ("Mt File (*.mt)")
            Case Else : LblOutputFormat.Text = ("Error")
        End Select
        ' Conversion parameters apply only to PF input, where angles and counts must be turned
        ' into energy and Mt. The Atom and Edge values are shown only for ex3 output, since only
        ' CreatEx3Header uses them. A detection mode or angle choice other than 0 or 1 leaves the
        ' label unchanged.
        If Flg_FileFormat = 0 Then
            If Flg_SaveFileFormat = 1 Then
                If Flg_DetectionMode = 0 Then
                    If Flg_Angle = 0 Then
                        LblConvParameter.Text =
                        ("Mode:Trans, Angle:Obs, Abs:" & Trim(AbsAtom) & ", Edge:" & Trim(AbsEdge))
                    ElseIf Flg_Angle = 1 Then
                        LblConvParameter.Text =
                     ("Mode:Trans, Angle:Cal, Abs:" & Trim(AbsAtom) & ", Edge:" & Trim(AbsEdge))
                    End If
                ElseIf Flg_DetectionMode = 1 Then
                    If Flg_Angle = 0 Then
                        LblConvParameter.Text =
                         ("Mode:Fluo, Angle:Obs, Abs:" & Trim(AbsAtom) & ", Edge:" & Trim(AbsEdge))
                    ElseIf Flg_Angle = 1 Then
                        LblConvParameter.Text =
                        ("Mode:Fluo, Angle:Cal, Abs:" & Trim(AbsAtom) & ", Edge:" & Trim(AbsEdge))
                    End If
                End If
            Else
                'dummy='qd'
                If Flg_DetectionMode = 0 Then
                    If Flg_Angle = 0 Then
                        LblConvParameter.Text =
                          ("Mode:Trans, Angle:Obs")
                    ElseIf Flg_Angle = 1 Then
                        LblConvParameter.Text =
                          ("Mode:Trans, Angle:Cal")
                    End If
                ElseIf Flg_DetectionMode = 1 Then
                    If Flg_Angle = 0 Then
                        LblConvParameter.Text =
                          ("Mode:Fluo, Angle:Obs")
                    ElseIf Flg_Angle = 1 Then
                        LblConvParameter.Text =
                         ("Mode:Fluo, Angle:Cal")
                    End If
                End If
            End If
        Else : LblConvParameter.Text = ("")
        End If

        ' There is no Case Else, so an unknown output code leaves the hint label as it was.
        Select Case Flg_SaveFileFormat
            Case 0 : LblIdentifier.Text = "File name is Original file name_""Identifier "".qd"
            Case 1 : LblIdentifier.Text = "File name is Original file name_""Identifier "".ex3"
            Case 2 : LblIdentifier.Text = "File name is Original file name_""Identifier "".mt"
        End Select
    End Sub

    ''' <summary>
    ''' Replaces the whole file list with a new multi-selection. The three format branches differ
    ''' only in their filter and in which extensions they accept, and cancelling the dialog keeps
    ''' the current list. Interpolation is enabled only when a grid is also present.
    ''' </summary>
    Private Sub ButSelectFiles_Click(sender As System.Object,
                              e As System.EventArgs) Handles ButSelectFiles.Click
        ' An empty folder setting, or one that no longer exists, falls back to Default_Path before
        ' the dialog opens.
        If Cur_Path_Param = "" Then Cur_Path_Param = Default_Path
        If System.IO.Directory.Exists(Cur_Path_Param) = False Then
            Cur_Path_Param = Default_Path
        End If
        Dim file As String
        Dim Index As Integer
        Dim fld As New OpenFileDialog
        Select Case Flg_FileFormat
            Case 0        'PF
                fld.Filter = "QXAFS-Data file(*.qd)|*.qd|all files(*.*)|*.*"
                fld.InitialDirectory = Cur_Path_Param
                fld.Multiselect = True
                If fld.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' Clearing all 1000 slots drops the names from an earlier, possibly longer,
                    ' selection, so no stale entry follows the new NumFiles entries.
                    Array.Clear(ReadFileName, 0, 1000)
                    Array.Clear(SaveFileName, 0, 1000)
                    Index = 0
                    ' Names ending in .ex3, .rex, .intp, .qc, .sm or .mt fall into empty branches
                    ' and are dropped without a message. Names ending in .qd get flag 0 and every
                    ' other name gets flag 1. Example: picking a.qd, b.ex3 and c.dat keeps a.qd at
                    ' index 0 and c.dat at index 1, so NumFiles is 2.
                    For Each file In fld.FileNames
                        If Strings.Right(Trim(file), 4) = ".ex3" Then
                        ElseIf Strings.Right(Trim(file), 4) = ".rex" Then
                        ElseIf Strings.Right(Trim(file), 5) = ".intp" Then
                        ElseIf Strings.Right(Trim(file), 3) = ".qc" Then
                        ElseIf Strings.Right(Trim(file), 3) = ".sm" Then
                        ElseIf Strings.Right(Trim(file), 3) = ".mt" Then
                        ElseIf Strings.Right(Trim(file), 3) = ".qd" Then
                            ReadFileName(Index) = Trim(file)
                            Flg_qdFile(Index) = 0
                            Index = Index + 1
                        Else
                            ReadFileName(Index) = Trim(file)
                            Flg_qdFile(Index) = 1
                            Index = Index + 1
                        End If
                        ' The count is tested after each accepted name, so the loop stops with
                        ' exactly 1000 entries in indexes 0 to 999 and ignores any further picks.
                        If Index = 1000 Then
                            MessageBox.Show(
                            "Can not Convert more than 1000 files at once",
                            "Too many files",
                            Windows.Forms.MessageBoxButtons.OK,
                            Windows.Forms.MessageBoxIcon.Information)
                            Exit For
                        End If
                    Next file
                    NumFiles = Index
                    ' When every picked file was filtered out, the list shows No Data and
                    ' Flg_SelectFile returns to 1, which keeps interpolation disabled. Exit Sub
                    ' also skips the enable step at the end.
                    If Index = 0 Then
                        StrReadFileNames = "No Data"
                        TbFileNames.Text = StrReadFileNames
                        Flg_SelectFile = 1
                        Exit Sub
                    Else
                        'Clear Text Box
                        StrReadFileNames = Trim(ReadFileName(0)) & vbNewLine
                        For Index = 1 To NumFiles - 1
                            StrReadFileNames = StrReadFileNames &
                              Trim(ReadFileName(Index)) & vbNewLine
                        Next Index
                    End If
                    TbFileNames.Text = StrReadFileNames
                    ButAddFiles.Enabled = True
                    ' Flg_SelectFile 0 marks that a file list exists. The two grid handlers test
                    ' it before enabling interpolation.
                    Flg_SelectFile = 0
                Else
                    Exit Sub
                End If
            Case 1  ' Rex
                fld.Filter = "ex3 file(*.ex3)|*.ex3"
                fld.InitialDirectory = Cur_Path_Param
                fld.Multiselect = True
                If fld.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Array.Clear(ReadFileName, 0, 1000)
                    Array.Clear(SaveFileName, 0, 1000)
                    Index = 0
                    For Each file In fld.FileNames
                        ' With the ex3 filter only names ending in .ex3 are kept, stored as picked
                        ' without trimming. Flg_qdFile is not set here because the save routines
                        ' read it only for PF input.
                        If Strings.Right(file, 4) = ".ex3" Then
                            ReadFileName(Index) = file
                            Index = Index + 1
                        End If
                        If Index = 1000 Then
                            MessageBox.Show(
                     "Can not Convert more than 1000 files at once",
                                      "Too many files",
                                      Windows.Forms.MessageBoxButtons.OK,
                                       Windows.Forms.MessageBoxIcon.Information)
                            Exit For
                        End If
                    Next file
                    NumFiles = Index
                    If Index = 0 Then
                        StrReadFileNames = "No Data"
                        TbFileNames.Text = StrReadFileNames
                        Flg_SelectFile = 1
                        Exit Sub
                    Else
                        'Clear Text Box
                        StrReadFileNames = Trim(ReadFileName(0)) & vbNewLine
                        For Index = 1 To NumFiles - 1
                            StrReadFileNames = StrReadFileNames & Trim(ReadFileName(Index)) & vbNewLine
                        Next Index
                    End If
                    TbFileNames.Text = StrReadFileNames
                    ButAddFiles.Enabled = True
                    Flg_SelectFile = 0
                Else
                    Exit Sub
                End If
            Case 2  ' Mt
                fld.Filter = "mt file(*.mt)|*.mt"
                fld.InitialDirectory = Cur_Path_Param
                fld.Multiselect = True
                If fld.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Array.Clear(ReadFileName, 0, 1000)
                    Array.Clear(SaveFileName, 0, 1000)
                    Index = 0
                    For Each file In fld.FileNames
                        If Strings.Right(file, 3) = ".mt" Then
                            ReadFileName(Index) = file
                            Index = Index + 1
                        End If
                        If Index = 1000 Then
                            MessageBox.Show(
                                "Can not Convert more than 1000 files at once",
                                "Too many files",
                                Windows.Forms.MessageBoxButtons.OK,
                                 Windows.Forms.MessageBoxIcon.Information)
                            Exit For
                        End If
                    Next file
                    NumFiles = Index
                    If Index = 0 Then
                        StrReadFileNames = "No Data"
                        TbFileNames.Text = StrReadFileNames
                        Flg_SelectFile = 1
                        Exit Sub
                    Else
                        'Clear Text Box
                        StrReadFileNames = Trim(ReadFileName(0)) & vbNewLine
                        For Index = 1 To NumFiles - 1
                            StrReadFileNames =
                            StrReadFileNames & Trim(ReadFileName(Index)) & vbNewLine
                        Next Index
                    End If
                    TbFileNames.Text = StrReadFileNames
                    ButAddFiles.Enabled = True
                    Flg_SelectFile = 0
                Else
                    Exit Sub
                End If
        End Select
        ' Interpolation is enabled here only if a grid is already loaded. Otherwise the grid
        ' handlers enable it later, once they see Flg_SelectFile at 0.
        If Flg_ReadIntEnergy = 0 Then
            ButInterpolation.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Appends a further selection after the NumFiles entries already listed, without clearing the
    ''' arrays or checking for duplicates. A file picked twice is converted twice, and its second
    ''' save finds the first output already there.
    ''' </summary>
    Private Sub ButAddFiles_Click(sender As System.Object,
                              e As System.EventArgs) Handles ButAddFiles.Click
        If Cur_Path_Param = "" Then Cur_Path_Param = Default_Path
        If System.IO.Directory.Exists(Cur_Path_Param) = False Then
            Cur_Path_Param = Default_Path
        End If
        Dim file As String
        Dim Index As Integer
        Dim fld As New OpenFileDialog
        Select Case Flg_FileFormat
            Case 0   'PF
                'Add Selected File
                fld.Filter = "QXAFS-Data file(*.qd)|*.qd|all files(*.*)|*.*"
                fld.InitialDirectory = Cur_Path_Param
                fld.Multiselect = True
                If fld.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    ' Writing starts at NumFiles, the first free slot after the current list.
                    Index = NumFiles
                    For Each file In fld.FileNames
                        ' Unlike the select handler, this handler tests the limit before storing
                        ' each name. When the list already holds 1000 entries, the message shows
                        ' and nothing is added.
                        If Index = 1000 Then
                            MessageBox.Show(
                   "Can not Convert more than 1000 files at once",
                                             "Too many files",
                                             Windows.Forms.MessageBoxButtons.OK,
                                             Windows.Forms.MessageBoxIcon.Information)
                            Exit For
                        End If
                        ' Same extension rules as in ButSelectFiles_Click: the listed extensions
                        ' are dropped, .qd gets flag 0 and any other name gets flag 1.
                        If Strings.Right(Trim(file), 4) = ".ex3" Then
                        ElseIf Strings.Right(Trim(file), 4) = ".rex" Then
                        ElseIf Strings.Right(Trim(file), 5) = ".intp" Then
                        ElseIf Strings.Right(Trim(file), 3) = ".qc" Then
                        ElseIf Strings.Right(Trim(file), 3) = ".sm" Then
                        ElseIf Strings.Right(Trim(file), 3) = ".mt" Then
                        ElseIf Strings.Right(Trim(file), 3) = ".qd" Then
                            ReadFileName(Index) = Trim(file)
                            Flg_qdFile(Index) = 0
                            Index = Index + 1
                        Else
                            ReadFileName(Index) = Trim(file)
                            Flg_qdFile(Index) = 1
                            Index = Index + 1
                        End If
                    Next file
                    ' If the list was empty and every new pick was filtered out, the handler falls
                    ' back to No Data. Otherwise the shown list is rebuilt from index 0, with old
                    ' and new entries together.
                    NumFiles = Index
                    If Index = 0 Then
                        StrReadFileNames = "No Data"
                        TbFileNames.Text = StrReadFileNames
                        Flg_SelectFile = 1
                        Exit Sub
                    Else
                        'Clear Text Box
                        StrReadFileNames = Trim(ReadFileName(0)) & vbNewLine
                        For Index = 1 To NumFiles - 1
                            StrReadFileNames = StrReadFileNames &
                              Trim(ReadFileName(Index)) & vbNewLine
                        Next Index
                    End If
                    TbFileNames.Text = StrReadFileNames
                    ButAddFiles.Enabled = True
                    Flg_SelectFile = 0
                Else
                    Exit Sub
                End If
            Case 1    'Rex
                fld.Filter = "ex3 file(*.ex3)|*.ex3"
                fld.InitialDirectory = Cur_Path_Param
                fld.Multiselect = True
                If fld.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    Index = NumFiles
                    For Each file In fld.FileNames
                        If Index = 1000 Then
                            MessageBox.Show(
                          "Can not Convert more than 1000 files at once",
                                 "Too many files",
                                 Windows.Forms.MessageBoxButtons.OK,
                                 Windows.Forms.MessageBoxIcon.Information)
                            Exit For
                        End If
                        If Strings.Right(file, 4) = ".ex3" Then
                            ReadFileName(Index) = file
                            Index = Index + 1
                        End If
                    Next file
                    NumFiles = Index
                    If Index = 0 Then
                        StrReadFileNames = "No Data"
                        TbFileNames.Text = StrReadFileNames
                        Flg_SelectFile = 1
                        Exit Sub
                    Else
                        'Clear Text Box
                        StrReadFileNames = Trim(ReadFileName(0)) & vbNewLine
                        For Index = 1 To NumFiles - 1
                            StrReadFileNames =
                             StrReadFileNames & Trim(ReadFileName(Index)) & vbNewLine
                        Next Index
                    End If
                    TbFileNames.Text = StrReadFileNames
                    Flg_SelectFile = 0
                Else
                    Exit Sub
                End If
            Case 2   'Mt
                fld.Filter = "mt file(*.mt)|*.mt"
                fld.InitialDirectory = Cur_Path_Param
                fld.Multiselect = True
                If fld.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    Index = NumFiles
                    For Each file In fld.FileNames
                        If Index = 1000 Then
                            MessageBox.Show(
                                "Can not Convert more than 1000 files at once",
                                "Too many files",
                                Windows.Forms.MessageBoxButtons.OK,
                                Windows.Forms.MessageBoxIcon.Information)
                            Exit For
                        End If
                        If Strings.Right(file, 3) = ".mt" Then
                            ReadFileName(Index) = file
                            Index = Index + 1
                        End If
                    Next file
                    NumFiles = Index
                    If Index = 0 Then
                        StrReadFileNames = "No Data"
                        TbFileNames.Text = StrReadFileNames
                        Flg_SelectFile = 1
                        Exit Sub
                    Else
                        'Clear Text Box
                        StrReadFileNames = Trim(ReadFileName(0)) & vbNewLine
                        For Index = 1 To NumFiles - 1
                            StrReadFileNames =
                            StrReadFileNames & Trim(ReadFileName(Index)) & vbNewLine
                        Next Index
                    End If
                    TbFileNames.Text = StrReadFileNames
                    Flg_SelectFile = 0
                Else
                    Exit Sub
                End If
        End Select
        If Flg_ReadIntEnergy = 0 Then
            ButInterpolation.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the target energy grid from a file the user picks, choosing the reader by extension:
    ''' .mt goes to ReadEnergyIntMtFile, and .ex3 or .intp go to ReadEnergyIntFile. On success the
    ''' grid is listed in TBIntmemo and its file name is shown.
    ''' </summary>
    Private Sub ButReadIntFile_Click(sender As System.Object,
                                           e As System.EventArgs) _
                                            Handles ButReadIntFile.Click
        If Cur_Path_Param = "" Then Cur_Path_Param = Default_Path
        If System.IO.Directory.Exists(Cur_Path_Param) = False Then
            Cur_Path_Param = Default_Path
        End If
        Dim Index As Integer
        Dim f As New OpenFileDialog
        'open file
        f.Filter = "interpolation file(*.intp)|*.intp|ex3 file(*.ex3)|*.ex3|mt file(*.mt)|*.mt"
        f.InitialDirectory = Cur_Path_Param
        If f.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ReadIntFileName = f.FileName
        Else
            '  Cancel
            f.Dispose()
            Exit Sub
        End If
        ' Both grid flags drop to 1 before the read, so a failed read leaves interpolation blocked
        ' even if an earlier grid was loaded. The readers write into IntEnergy as they go, so a
        ' failed read can leave the old grid partly overwritten.
        Flg_IntFileRead = 1
        Flg_ReadIntEnergy = 1
        'Read File
        If Strings.Right(Trim(ReadIntFileName), 3) = ".mt" Then
            ReadEnergyIntMtFile(ReadIntFileName)
        ElseIf Strings.Right(Trim(ReadIntFileName), 4) = ".ex3" Then
            ReadEnergyIntFile(ReadIntFileName)
        ElseIf Strings.Right(Trim(ReadIntFileName), 5) = ".intp" Then
            ReadEnergyIntFile(ReadIntFileName)
        Else
            ' Reached only for a chosen name without one of the three accepted suffixes.
            MessageBox.Show("Read File Error", "Error",
                            Windows.Forms.MessageBoxButtons.OK,
                            Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The readers leave Flg_IntFileRead at 1 on any failure. Some of them have already shown
        ' their own message by then.
        If Flg_IntFileRead = 1 Then
            f.Dispose()
            Exit Sub
        End If
        ' Listing format is a count line such as "3 points", then one energy per line. The pattern
        ' ######.00000000 prints eight decimals, so 8000.5 appears as 8000.50000000.
        Dim Str As String = Trim(IntDataPoints) & " points" & vbNewLine
        For Index = 0 To IntDataPoints - 1
            Str = Str & Format(IntEnergy(Index), "######.00000000") & vbNewLine
        Next Index
        Flg_ReadIntEnergy = 0
        LblIntEFilename.Text = ReadIntFileName
        TBIntmemo.Text = Str
        f.Dispose()
        ' Interpolation becomes available only when both a grid and a file list exist.
        If Flg_SelectFile = 0 Then
            ButInterpolation.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Builds the grid through the SetIntEnergy dialog instead of a file. On OK it lists whatever
    ''' IntEnergy and IntDataPoints now hold and clears both grid flags, which marks the grid as
    ''' ready in the same way a successful read does. On cancel nothing changes.
    ''' </summary>
    Private Sub ButMakeIntFile_Click(sender As System.Object,
                                              e As System.EventArgs) _
                                               Handles ButMakeIntFile.Click
        Dim IntFileSet As New SetIntEnergy
        If IntFileSet.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim Index As Integer
            Dim Str As String = Trim(IntDataPoints) & " points" & vbNewLine
            For Index = 0 To IntDataPoints - 1
                Str = Str & Format(IntEnergy(Index), "######.00000000") & vbNewLine
            Next Index
            TBIntmemo.Text = Str
            Flg_ReadIntEnergy = 0
            Flg_IntFileRead = 0
            If Flg_SelectFile = 0 Then
                ButInterpolation.Enabled = True
            End If
        End If
        IntFileSet.Dispose()
    End Sub

    'read Energy for Interpolation (ex3/intp)
    Private Sub ReadEnergyIntFile(ByVal FName As String)
        ' Reads the grid from an ex3 or intp file. Lines up to and including [EX_BEGIN] are
        ' skipped. The first field of each non-blank line before [EX_END] then becomes the next
        ' IntEnergy entry. IntDataPoints and both grid flags are set only after the whole block
        ' has been read.
        Dim Ch As String
        Dim FunitInp As Integer = FreeFile()
        ' FileClose with no argument, called on every exit, closes all files opened by FileOpen,
        ' including this one.
        FileOpen(FunitInp, FName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        Dim Index As Integer = 0
        Dim Index2 As Integer
        Dim Str As String
        'Skip header
        Try
            Do
                ' Guard for files without the marker: after 10000 header lines the read is
                ' abandoned with a message. If the end of the file comes first, LineInput throws
                ' and the Catch reports the error instead.
                If Index = 10000 Then
                    MessageBox.Show("Can Not Read File", "Error",
                                    Windows.Forms.MessageBoxButtons.OK)
                    FileClose()
                    Exit Sub
                End If
                Str = Trim(LineInput(FunitInp))
                Index += 1
            Loop While Str <> "[EX_BEGIN]"
        Catch ex As Exception
            MessageBox.Show("Can not Read the File", "Read File Error",
                            Windows.Forms.MessageBoxButtons.OK,
                            Windows.Forms.MessageBoxIcon.Exclamation)
            FileClose()
            Exit Sub
        End Try
        'read 1st line for NEW DATA
        Index = 0
        ' The first data line is read before the loop, so the [EX_END] test at the bottom checks
        ' each new line before it can be parsed. An [EX_END] directly after [EX_BEGIN] is still
        ' parsed as a number, fails conversion and is reported as Illegal File Format.
        Str = Trim(LineInput(FunitInp))
        Try
            Do
                If Len(Str) <> 0 Then
                    ' The first space or tab within the first 14 characters ends the value; with
                    ' no separator, the first 14 characters are taken. Example: in "8000.5 1.23"
                    ' the space sits at position 7, so the trimmed Mid(Str,1,7) gives 8000.5. A
                    ' short line such as 8000 runs to position 14, where Mid returns the whole
                    ' line. Text that is not a number throws on assignment to the Double array.
                    For Index2 = 1 To 14
                        Ch = Mid(Str, Index2, 1)
                        If Ch = " " Then
                            IntEnergy(Index) = Trim(Mid(Str, 1, Index2))
                            Exit For
                        ElseIf Ch = vbTab Then
                            IntEnergy(Index) = Trim(Mid(Str, 1, Index2))
                            Exit For
                        ElseIf Index2 = 14 Then
                            IntEnergy(Index) = Trim(Mid(Str, 1, 14))
                            Exit For
                        End If
                    Next Index2
                    ' Index counts only non-blank lines, so it ends as the number of grid points.
                    ' A grid longer than its array ends in the Catch.
                    Index += 1                              'Check the next line
                End If
                Str = Trim(LineInput(FunitInp))
            Loop While Trim(Str) <> "[EX_END]"
        Catch ex As Exception
            MessageBox.Show("Illegal File Format", "Error",
                            Windows.Forms.MessageBoxButtons.OK,
                            Windows.Forms.MessageBoxIcon.Error)
            FileClose()
            Exit Sub
        End Try
        ' The flags and IntDataPoints change only here, after a complete read. On any earlier exit
        ' the flags stay at 1, as the caller set them.
        FileClose()
        IntDataPoints = Index
        Flg_IntFileRead = 0
        Flg_ReadIntEnergy = 0
    End Sub

    'read Energy for Interpolation (mt)
    Private Sub ReadEnergyIntMtFile(ByVal FName As String)
        ' Loads the grid from an mt file: every non-blank line, first value only, with no markers.
        Dim Ch As String
        Dim FunitInp As Integer
        Dim Index As Integer
        Dim Index2 As Integer
        Dim Str As String
        Dim fs As StreamReader
        ' FileOpen here only checks that the file can be opened. Reading goes through the
        ' StreamReader, and both are closed on every exit.
        Try
            FunitInp = FreeFile()                           'Get empty file
            FileOpen(FunitInp, FName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)    'openfile
        Catch ex As Exception
            FileClose()
            Exit Sub
        End Try
        fs = New System.IO.StreamReader(FName)
        'read 1st line for NEW DATA
        Index = 0
        ' ReadLine returns Nothing at the end of the file and Trim turns that into an empty
        ' string. An empty file therefore gives zero grid points and is still reported as read.
        Str = Trim(fs.ReadLine)
        Try
            Do
                If Len(Str) <> 0 Then
                    For Index2 = 1 To 14
                        Ch = Mid(Str, Index2, 1)
                        If Ch = " " Then
                            IntEnergy(Index) = Trim(Mid(Str, 1, Index2))
                            Exit For
                        ElseIf Ch = vbTab Then
                            IntEnergy(Index) = Trim(Mid(Str, 1, Index2))
                            Exit For
                        ElseIf Index2 = 14 Then
                            IntEnergy(Index) = Trim(Mid(Str, 1, 14))
                            Exit For
                        End If
                    Next Index2
                    Index += 1                              'Check the next line
                End If
                ' Peek is tested after parsing, so the last line is processed even without a
                ' trailing newline.
                If fs.Peek < 0 Then Exit Do
                Str = Trim(fs.ReadLine)
            Loop
        Catch ex As Exception
            MessageBox.Show("Illegal File Format", "Error",
                            Windows.Forms.MessageBoxButtons.OK,
                            Windows.Forms.MessageBoxIcon.Error)
            fs.Close()
            FileClose()
            Exit Sub
        End Try
        fs.Close()
        FileClose()
        IntDataPoints = Index
        Flg_IntFileRead = 0
        Flg_ReadIntEnergy = 0
    End Sub

    ''' <summary>
    ''' Runs the whole batch. It first checks that an identifier and a grid exist and locks the
    ''' inputs. For each listed file it then reads, range-checks, interpolates and saves, adding one
    ''' result line per file to TbSaveFileNames in list order. When the loop ends, the controls are
    ''' re-enabled and the working arrays zeroed.
    ''' </summary>
    Private Sub ButInterpolation_Click(sender As System.Object,
                               e As System.EventArgs) _
                                       Handles ButInterpolation.Click
        Dim Index As Integer
        Dim ErrorStr As String
        Identifier = Trim(TbIdentifier.Text)
        If Len(Identifier) = 0 Then
            MessageBox.Show("Input Identifier", "",
              Windows.Forms.MessageBoxButtons.OK,
              Windows.Forms.MessageBoxIcon.Information)
            Exit Sub
        End If
        ' Only Flg_IntFileRead is tested here. The button itself is enabled only once a file list
        ' exists.
        If Flg_IntFileRead = 1 Then
            MessageBox.Show("read/set Energy for interpolation", "",
                         Windows.Forms.MessageBoxButtons.OK,
                         Windows.Forms.MessageBoxIcon.Information)
            Exit Sub
        End If
        ' DoEvents inside the loop lets the form handle clicks while the batch runs. Locking these
        ' controls keeps the file list, grid, identifier and folder fixed while the loop uses
        ' them.
        TbIdentifier.Enabled = False
        GBSaveFolder.Enabled = False
        ButSelectFiles.Enabled = False
        ButAddFiles.Enabled = False
        ButInterpolation.Enabled = False
        ButReadIntFile.Enabled = False
        ButMakeIntFile.Enabled = False
        CBoverwrite.Enabled = False
        ProgBar.Visible = True
        ProgBar.Minimum = 0
        ' With one file, or none, Maximum is 0; Value then steps through 0 to NumFiles-1.
        ProgBar.Maximum = Math.Max(NumFiles - 1, 0)
        ProgBar.Value = 0
        LblInterpolation.Text =
           "Now Interpolating " & Trim(NumFiles) & " files... Please wait"
        LblInterpolation.Visible = True
        Dim MemoStr As String = ""
        TbSaveFileNames.Clear()
        For Index = 0 To NumFiles - 1
            ' Every stage flag starts at 1 for this file, so a stage skipped because an earlier
            ' one failed still reads as failed.
            Flg_ReadData = 1
            Flg_CheckFileEnergy = 1
            Flg_Interpolation = 1
            Flg_SaveData = 1
            ' Clears the slots that the previous file used, sized by its DataPoints, so the new
            ' file's arrays do not start with its values.
            Array.Clear(Energy, 0, DataPoints)
            Array.Clear(Mt, 0, DataPoints)
            Array.Clear(Int_Mt, 0, IntDataPoints)
            Array.Clear(Angle_Obs, 0, DataPoints)
            Array.Clear(Angle_Cal, 0, DataPoints)
            Array.Clear(I0, 0, DataPoints)
            Array.Clear(It, 0, DataPoints)
            Array.Clear(I0_cps, 0, DataPoints)
            Array.Clear(It_cps, 0, DataPoints)
            Array.Clear(DwellTime, 0, DataPoints)
            Array.Clear(Int_I0_cps, 0, DataPoints)
            Array.Clear(Int_It_cps, 0, DataPoints)
            Array.Clear(Int_Angle, 0, DataPoints)
            'ReadFile
            Select Case Flg_FileFormat
                ' PF input runs three steps in order, each only if the step before cleared its
                ' flag: raw read, angle to energy, counts to Mt. ErrorStr records the first step
                ' that failed for the result line. Flg_ReadData is cleared only after all three
                ' succeed.
                Case 0 'PF
                    Flg_ReadRawData = 1        'Initialize
                    ReadRawData(ReadFileName(Index))
                    If Flg_ReadRawData = 0 Then
                        Flg_CalcEnergy = 1     'Initialize
                        CalcEnergy()
                        If Flg_CalcEnergy = 0 Then
                            Flg_CalcMt = 1   'Initialize
                            CalcMt()
                            If Flg_CalcMt = 0 Then
                                Flg_ReadData = 0
                            Else : ErrorStr = "File Convert Error(Can not convert I0 and I to Mt or Mf)"
                            End If
                        Else : ErrorStr = "File Convert Error(Can not convert Angle to Energy)"
                        End If
                    Else : ErrorStr = "File Convert Error(Can not Read File)"
                    End If
                Case 1 'Rex
                    ' The ex3 and mt readers clear Flg_ReadData themselves on success.
                    ReadData(ReadFileName(Index))
                Case 2 'Mt
                    ReadMtData(ReadFileName(Index))
            End Select
            'Check Data Points
            If Flg_ReadData = 0 Then
                ' CheckFileEnergy compares this file's Energy range with the first and last grid
                ' energies. Only a grid that overlaps the file's range goes on to interpolation.
                CheckFileEnergy()
                If Flg_CheckFileEnergy = 0 Then
                    'Energy Interpolation --------------------------------------------
                    'Interpolation ', 
                    NewtonInterpolation()
                    If Flg_Interpolation = 0 Then
                        'Save File
                        Select Case Flg_SaveFolder
                            Case 0     'Same Dir
                                Select Case Flg_SaveFileFormat
                                    Case 0
                                        SavePfFormat(
                                          ReadFileName(Index),
                                          IntDataPoints,
                                          Flg_qdFile(Index),
                                          SaveFileName(Index))
                                    Case 1
                                        SaveExData(ReadFileName(Index),
                                         IntDataPoints,
                                          Flg_qdFile(Index),
                                          SaveFileName(Index))
                                    Case 2
                                        SaveMtFile(ReadFileName(Index),
                                         IntDataPoints,
                                          Flg_qdFile(Index),
                                          SaveFileName(Index))
                                End Select
                            Case 1   'Other Dir
                                Select Case Flg_SaveFileFormat
                                    Case 0
                                        SavePfFormattoOtherFolder(
                              ReadFileName(Index),
                              IntDataPoints,
                              Flg_qdFile(Index),
                              SaveFileName(Index))
                                    Case 1
                                        SaveExDataToOtherFolder(
                             ReadFileName(Index),
                             IntDataPoints,
                             Flg_qdFile(Index),
                             SaveFileName(Index))
                                    Case 2
                                        SaveMtFileToOtherFolder(
                             ReadFileName(Index),
                             IntDataPoints,
                             Flg_qdFile(Index),
                             SaveFileName(Index))
                                End Select
                        End Select
                        If Flg_SaveData = 0 Then
                            MemoStr =
                            MemoStr & Trim(SaveFileName(Index)) & vbNewLine
                        ElseIf Flg_SaveData = 2 Then
                            MemoStr =
                            MemoStr & "Same file name exists, Skipped" & vbNewLine
                        Else
                            MemoStr =
                            MemoStr & "Can Not Save a File" & vbNewLine
                        End If
                    Else
                        MemoStr =
                        MemoStr & "Can not interpolate" & vbNewLine
                    End If
                Else
                    MemoStr =
                 MemoStr & "Out of Range, Check the Interpolation Energy" & vbNewLine
                End If
            Else
                Select Case Flg_FileFormat
                    Case 0
                        MemoStr = MemoStr & ErrorStr & vbNewLine
                    Case Else
                        MemoStr = MemoStr & "File Error(Can not Read File)" & vbNewLine
                End Select
            End If
            ' Value runs from 0 to NumFiles-1, matching the Maximum set above. DoEvents lets the
            ' bar and the labels repaint between files.
            ProgBar.Value = Index
            Application.DoEvents()
        Next Index
        ' After the batch, all 8912 slots of every working array are zeroed, whatever DataPoints
        ' was.
        Array.Clear(Energy, 0, 8912)
        Array.Clear(Mt, 0, 8912)
        Array.Clear(Int_Mt, 0, 8912)
        Array.Clear(Angle_Obs, 0, 8912)
        Array.Clear(Angle_Cal, 0, 8912)
        Array.Clear(I0, 0, 8912)
        Array.Clear(It, 0, 8912)
        Array.Clear(I0_cps, 0, 8912)
        Array.Clear(It_cps, 0, 8912)
        Array.Clear(DwellTime, 0, 8912)
        Array.Clear(Int_I0_cps, 0, 8912)
        Array.Clear(Int_It_cps, 0, 8912)
        Array.Clear(Int_Angle, 0, 8912)
        TbSaveFileNames.Text = MemoStr
        ProgBar.Visible = False
        LblInterpolation.Visible = False
        TbIdentifier.Enabled = True
        GBSaveFolder.Enabled = True
        ButSelectFiles.Enabled = True
        ButAddFiles.Enabled = True
        CBoverwrite.Enabled = True
        ButInterpolation.Enabled = True
        ButReadIntFile.Enabled = True
        ButMakeIntFile.Enabled = True
    End Sub
#End Region
#Region "File Read"
    ''' <summary>
    ''' Reads one PF-format file. Its first non-blank line must start with 9809. The header lines
    ''' are kept in PF_Header through the Offset line, and fixed-width data rows follow.
    ''' Flg_ReadRawData is cleared to 0 only if the whole file parses.
    ''' </summary>
    Private Sub ReadRawData(ByVal name As String)
        Dim FunitInp As Integer
        Dim Index As Integer
        Dim Str As String
        Dim fs As StreamReader
        Try
            FunitInp = FreeFile()                                    'Get empty file
            FileOpen(FunitInp, name, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)   'openfile
        Catch ex As Exception
            FileClose()
            Exit Sub
        End Try
        'For Not Support Fujitsu ShiftJis 
        fs = New System.IO.StreamReader(name)

        'read header (1st line) whether =9809
        Do
            ' Skips leading blank lines. Reaching the end of the file here counts as a failed
            ' read.
            Str = fs.ReadLine
            If fs.Peek < 0 Then
                fs.Close()
                FileClose()
                Exit Sub
            End If
        Loop While Len(Trim(Str)) = 0
        ' The first seven characters, trimmed, must equal 9809. Any other file leaves
        ' Flg_ReadRawData at 1 and is reported as unreadable.
        If Trim(Mid(Str, 1, 7)) <> "9809" Then
            fs.Close()
            FileClose()
            Exit Sub
        End If
        'Save Header 1
        PF_Header(0) = Str
        'Read Header 2
        Try
            Str = fs.ReadLine
            Header_FileName = Mid(Str, 1, 16)
            Header_Date = "20" & Trim(Mid(Str, 18, 8).Replace(".", "-"))
            If Mid(Str, 31, 1) = ":" Then
                Header_Time = Mid(Str, 27, 4) & ":00"               'Correct Ver 2013/2/7
            Else
                Header_Time = Mid(Str, 27, 5) & ":00"
            End If
            'Save Header 2
            PF_Header(1) = Str
            'Read Header 3
            Str = fs.ReadLine
            'Save Header 3
            PF_Header(2) = Str
            'Read Header 4
            Str = fs.ReadLine
            'Save Header 4
            PF_Header(3) = Str
            'Read Header 5
            Str = fs.ReadLine
            ' Read header Monochro
            Header_Mono = Trim(Mid(Str, 8, 14))
            ' Read BL_Dcryst
            BL_Dcryst = Trim(Mid(Str, 27, 10))
            ' d(2d) calc.
            Header_2D = Trim(Format(BL_Dcryst * 2, "##.#####0"))
            'Save Header 5
            PF_Header(4) = Str
            'Read Header 6
            Str = fs.ReadLine
            Measure_Mode = Mid(Str, 12, 12)
            'Save Header 6
            PF_Header(5) = Str
            'Read Header Except Title(Except Offset line)
            PF_Header_Line = 6                                      'Header Title NO
            ' Stores each further header line through the one whose first ten characters, trimmed,
            ' read Offset. A file with more than 101 header lines before that line overflows
            ' PF_Header, and the exception ends the read as a failure.
            Do
                PF_Header_Line = PF_Header_Line + 1
                Str = fs.ReadLine()
                PF_Header(PF_Header_Line - 1) = Str
            Loop While Trim(Mid(Str, 1, 10)) <> "Offset"
        Catch ex As Exception
            fs.Close()
            FileClose()
            Exit Sub
        End Try
        ' The ex3 header is built from the fields just read, and only when ex3 output is selected.
        If Flg_SaveFileFormat = 1 Then
            CreatEx3Header(AbsAtom, AbsEdge)
        End If
        'read 1st line for NEW DATA
        Do
            Str = fs.ReadLine
            If fs.Peek < 0 Then
                fs.Close()
                FileClose()
                Exit Sub
            End If
        Loop While Len(Trim(Str)) = 0
        Index = 0
        Try
            Do
                If Len(Str) <> 0 Then
                    ' Each row is fixed width, ten characters per column: 1-10 Angle_Cal, 11-20
                    ' Angle_Obs, 21-30 DwellTime, 31-40 I0 and 41-50 It. A non-numeric field
                    ' throws on conversion and fails the whole file. Example: I0 of 50000 with a
                    ' dwell time of 0.5 gives I0_cps of 100000.
                    Angle_Cal(Index) = Trim(Mid(Str, 1, 10))
                    Angle_Obs(Index) = Trim(Mid(Str, 11, 10))
                    DwellTime(Index) = Trim(Mid(Str, 21, 10))
                    I0(Index) = Trim(Mid(Str, 31, 10))
                    It(Index) = Trim(Mid(Str, 41, 10))
                    I0_cps(Index) = I0(Index) / DwellTime(Index)
                    It_cps(Index) = It(Index) / DwellTime(Index)
                    Index += 1
                End If
                If fs.Peek < 0 Then Exit Do
                Str = fs.ReadLine
                ' A line holding only the character with code 26 ends the data, as does the end of
                ' the stream. CreatPfFormatData writes that same character after its rows.
                If Trim(Str) = Chr(26) Then Exit Do
            Loop
        Catch ex As Exception
            fs.Close()
            FileClose()
            Exit Sub
        End Try
        fs.Close()
        FileClose()
        ' DataPoints counts only the non-blank data lines.
        DataPoints = Index
        Flg_ReadRawData = 0
    End Sub
    ''' <summary>
    ''' Reads an ex3 file. Every line through [EX_BEGIN] is kept, trimmed, in Ex3_Header for reuse
    ''' by the ex3 writers. Each non-blank line before [EX_END] is then split into an Energy and an
    ''' Mt value. A file that ends before [EX_BEGIN] fails without a message; a bad data line shows
    ''' Illegal File Format.
    ''' </summary>
    Private Sub ReadData(ByVal name As String)
        Dim FunitInp As Integer
        Dim Index As Integer
        Dim Str As String
        Dim fs As StreamReader
        Dim Index2 As Integer
        Dim Ch As String
        Try
            FunitInp = FreeFile()                              'Get empty file
            FileOpen(FunitInp, name, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)  'open file
        Catch ex As Exception
            FileClose()
            Exit Sub
        End Try
        'For Not Support Fujitsu ShiftJis 
        fs = New System.IO.StreamReader(name)
        'get header
        Ex3_Header = Trim(fs.ReadLine)
        Do
            Ex3_Header = Ex3_Header & vbNewLine
            Str = fs.ReadLine
            Ex3_Header = Ex3_Header & Trim(Str)
            If fs.Peek < 0 Then
                fs.Close()
                FileClose()
                Exit Sub
            End If
        Loop While Trim(Str) <> "[EX_BEGIN]"

        'read 1st line for NEW DATA
        Index = 0
        Str = Trim(fs.ReadLine)
        Try
            Do While fs.Peek >= 0
                If Len(Str) <> 0 Then
                    ' Same split as in the grid readers, but the trimmed text after the separator
                    ' becomes Mt. Example: in "8000.5", a tab, "1.234", the tab sits at position
                    ' 7, so Energy is 8000.5 and Mt is the remaining Len-7 characters, 1.234. With
                    ' no separator in the first 14 characters, Mt is taken from position 15
                    ' onward.
                    For Index2 = 1 To 14 '14
                        Ch = Mid(Str, Index2, 1)
                        If Ch = " " Then
                            Energy(Index) = Trim(Mid(Str, 1, Index2))
                            Mt(Index) = Trim(Mid(Str, Index2 + 1, Len(Str) - Index2))
                            Exit For
                        ElseIf Ch = vbTab Then
                            Energy(Index) = Trim(Mid(Str, 1, Index2))
                            Mt(Index) = Trim(Mid(Str, Index2 + 1, Len(Str) - Index2))
                            Exit For
                        ElseIf Index2 = 14 Then
                            Energy(Index) = Trim(Mid(Str, 1, 14))
                            Mt(Index) = Trim(Mid(Str, 15, Len(Str) - 14))
                            Exit For
                        End If
                    Next Index2
                    Index += 1                              'Check the next line
                End If
                Str = Trim(fs.ReadLine)
                ' The marker test runs on the freshly read line before it is parsed, so [EX_END]
                ' never reaches the number conversion.
                If Str = "[EX_END]" Then Exit Do
            Loop
        Catch ex As Exception
            MessageBox.Show("Illegal File Format", "Error",
                            Windows.Forms.MessageBoxButtons.OK,
                            Windows.Forms.MessageBoxIcon.Error)
            fs.Close()
            FileClose()
            Exit Sub
        End Try
        fs.Close()
        FileClose()
        DataPoints = Index
        Flg_ReadData = 0
    End Sub
    ''' <summary>
    ''' Reads a plain two-column mt file with no header or markers. Every non-blank line is split as
    ''' in ReadData into Energy and Mt. Ex3_Header is not set here, and SaveExData writes nothing
    ''' for mt input.
    ''' </summary>
    Private Sub ReadMtData(ByVal name As String)
        Dim FunitInp As Integer
        Dim Index As Integer
        Dim Str As String
        Dim fs As StreamReader
        Dim Index2 As Integer
        Dim Ch As String
        Try
            FunitInp = FreeFile()                           'Get empty file
            FileOpen(FunitInp, name, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)    'openfile
        Catch ex As Exception
            FileClose()
            Exit Sub
        End Try
        'For Not Support Fujitsu ShiftJis 
        fs = New System.IO.StreamReader(name)
        'read 1st line for NEW DATA
        Index = 0
        Str = Trim(fs.ReadLine)
        Try
            Do
                If Len(Str) <> 0 Then
                    For Index2 = 1 To 14 '14
                        Ch = Mid(Str, Index2, 1)
                        If Ch = " " Then
                            Energy(Index) = Trim(Mid(Str, 1, Index2))
                            Mt(Index) = Trim(Mid(Str, Index2 + 1, Len(Str) - Index2))
                            Exit For
                        ElseIf Ch = vbTab Then
                            Energy(Index) = Trim(Mid(Str, 1, Index2))
                            Mt(Index) = Trim(Mid(Str, Index2 + 1, Len(Str) - Index2))
                            Exit For
                        ElseIf Index2 = 14 Then
                            Energy(Index) = Trim(Mid(Str, 1, 14))
                            Mt(Index) = Trim(Mid(Str, 15, Len(Str) - 14))
                            Exit For
                        End If
                    Next Index2
                    Index += 1                              'Check the next line
                End If
                ' Peek is tested after parsing, so the last line is parsed even without a trailing
                ' newline. An empty file yields zero points but still sets Flg_ReadData to 0.
                If fs.Peek < 0 Then Exit Do
                Str = Trim(fs.ReadLine)
            Loop
        Catch ex As Exception
            fs.Close()
            FileClose()
            Exit Sub
        End Try
        fs.Close()
        FileClose()
        DataPoints = Index
        Flg_ReadData = 0
    End Sub
#End Region

#Region "Interpolation Check"
    ''' <summary>
    ''' Passes only when the grid overlaps the file's energy range. The first grid energy must lie
    ''' below the file's highest energy, and the last grid energy above its lowest. Example: data
    ''' from 8000 to 9000 with a grid from 8500 to 9500 passes, and a grid starting at 9000 fails.
    ''' Only the first and last grid entries are compared.
    ''' </summary>
    Private Sub CheckFileEnergy()
        If IntEnergy(0) >= MaxEnergy() Then Exit Sub
        If IntEnergy(IntDataPoints - 1) <= MinEnergy() Then Exit Sub
        Flg_CheckFileEnergy = 0
    End Sub
#End Region

#Region "Interpolation"
    ''' <summary>
    ''' Fills Int_Mt at each grid energy from the file's Energy and Mt, and for PF output fills
    ''' Int_I0_cps too. For each grid point it finds the first data point above that energy. By that
    ''' point's distance from the ends of the usable range it then copies an end value, draws a
    ''' straight line, or fits a Newton polynomial through up to ten neighbours. For PF output it
    ''' finally derives Int_Angle and Int_It_cps.
    ''' </summary>
    Private Sub NewtonInterpolation()
        Dim Index As Integer
        Dim DiffE As Double
        Dim DataIndex As Integer
        Dim StartPoint As Integer
        Dim EndPoint As Integer
        Dim TempMt(8911) As Double        'Mt for calculation
        '4Newton Method
        Dim TempI0(8911) As Double
        'Copy
        For Index = 0 To DataPoints - 1
            TempMt(Index) = Mt(Index)
        Next Index
        If Flg_SaveFileFormat = 0 Then
            For Index = 0 To DataPoints - 1
                TempI0(Index) = I0_cps(Index)
            Next Index
        End If
        'Out of Range Check
        'Hunting from lower Energy
        For Index = 0 To DataPoints - 1
            DiffE = Energy(Index + 1) - Energy(Index)
            If DiffE >= 0.01 Then Exit For
        Next Index
        ' StartPoint is the first index whose step to the next point is at least 0.01 in energy,
        ' so a leading run of repeated or nearly repeated energies is skipped. Example: energies
        ' 8000, 8000.005 and 8000.5 give StartPoint 1. EndPoint is found the same way from the
        ' top, as the lower index of the last such step.
        StartPoint = Index
        'Huinting From higher Energy
        For Index = DataPoints - 2 To 0 Step -1
            DiffE = Energy(Index + 1) - Energy(Index)
            If DiffE >= 0.01 Then Exit For
        Next Index
        EndPoint = Index
        'Exclude the Overrange Energy
        Try

            'Hunting from lower Energy
            DataIndex = StartPoint
            ' DataIndex carries over from one grid point to the next and only moves forward.
            ' IntEnergy must therefore be ascending; a grid energy below its predecessor reuses
            ' the earlier position.
            For Index = 0 To IntDataPoints - 1
                '   Next DataIndex Loop
                Do While IntEnergy(Index) >= Energy(DataIndex)
                    ' An exact match takes the data value directly, and Continue For moves on to
                    ' the next grid point, skipping the Select below. DataIndex stays on the
                    ' matched point.
                    If IntEnergy(Index) = Energy(DataIndex) Then
                        Int_Mt(Index) = TempMt(DataIndex)
                        If Flg_SaveFileFormat = 0 Then
                            Int_I0_cps(Index) = TempI0(DataIndex)
                        End If
                        Continue For
                    End If
                    ' The scan also stops at EndPoint even when the grid energy is higher. Grid
                    ' points above the data therefore fall into the EndPoint case and get the
                    ' value measured at EndPoint. DataIndex always stays between StartPoint and
                    ' EndPoint.
                    If DataIndex = EndPoint Then Exit Do
                    DataIndex += 1
                Loop
                ' Interpolation '4Newton Method Condition Check
                Select Case DataIndex
                    ' After the scan, DataIndex is the first usable point above the grid energy,
                    ' or EndPoint. VB takes the first Case that matches: when StartPoint+2 equals
                    ' EndPoint-1, for instance, Case EndPoint-1, listed earlier, wins. DataIndex
                    ' equal to StartPoint means the grid energy lies below the first usable point,
                    ' so that point's value is copied.
                    Case StartPoint
                        Int_Mt(Index) = TempMt(DataIndex)
                        If Flg_SaveFileFormat = 0 Then
                            Int_I0_cps(Index) = TempI0(DataIndex)
                        End If
                    Case StartPoint + 1
                        ' This is the straight line through the points at DataIndex and
                        ' DataIndex+1, evaluated at the grid energy. Example: points (10, 1.0)
                        ' and (20, 3.0) at energy 15 give slope 0.2 times 15 = 3, plus intercept
                        ' (1.0*20 - 3.0*10)/10 = -1, so 2.0.
                        Int_Mt(Index) = ((TempMt(DataIndex + 1) -
                             TempMt(DataIndex)) / (Energy(DataIndex + 1) -
                              Energy(DataIndex))) * IntEnergy(Index) +
                               (TempMt(DataIndex) * Energy(DataIndex + 1) -
                                 TempMt(DataIndex + 1) * Energy(DataIndex)) /
                                    (Energy(DataIndex + 1) - Energy(DataIndex))
                        If Flg_SaveFileFormat = 0 Then
                            Int_I0_cps(Index) =
                                               ((TempI0(DataIndex + 1) -
                                                    TempI0(DataIndex)) /
                                                      (Energy(DataIndex + 1) -
                                                       Energy(DataIndex))) *
                                                        IntEnergy(Index) +
                                                         (TempI0(DataIndex) *
                                                          Energy(DataIndex + 1) -
                                                           TempI0(DataIndex + 1) *
                                                            Energy(DataIndex)) /
                                                             (Energy(DataIndex + 1) -
                                                                 Energy(DataIndex))
                        End If
                    ' Uses the same straight line as Case StartPoint+1, through the points at
                    ' DataIndex and DataIndex+1.
                    Case EndPoint - 1
                        Int_Mt(Index) = ((TempMt(DataIndex + 1) -
                            TempMt(DataIndex)) / (Energy(DataIndex + 1) -
                              Energy(DataIndex))) * IntEnergy(Index) +
                               (TempMt(DataIndex) * Energy(DataIndex + 1) -
                                 TempMt(DataIndex + 1) * Energy(DataIndex)) /
                                    (Energy(DataIndex + 1) - Energy(DataIndex))
                        If Flg_SaveFileFormat = 0 Then
                            Int_I0_cps(Index) =
                                               ((TempI0(DataIndex + 1) -
                                                    TempI0(DataIndex)) /
                                                      (Energy(DataIndex + 1) -
                                                       Energy(DataIndex))) *
                                                        IntEnergy(Index) +
                                                         (TempI0(DataIndex) *
                                                          Energy(DataIndex + 1) -
                                                           TempI0(DataIndex + 1) *
                                                            Energy(DataIndex)) /
                                                             (Energy(DataIndex + 1) -
                                                                 Energy(DataIndex))
                        End If
                    ' This case also catches grid energies between Energy(EndPoint-1) and
                    ' Energy(EndPoint), because the scan stops once Energy(EndPoint) exceeds them.
                    ' Those grid points receive the EndPoint value unchanged.
                    Case EndPoint
                        Int_Mt(Index) = TempMt(DataIndex)
                        If Flg_SaveFileFormat = 0 Then
                            Int_I0_cps(Index) = TempI0(DataIndex)
                        End If
                    ' Window DataIndex-2 to DataIndex+1: four points, a cubic.
                    Case StartPoint + 2
                        ' Because DataIndex is the first point above the grid energy, the window
                        ' DataIndex-2 to DataIndex+1 holds two points below it and two above. The
                        ' wider windows below keep the same balance: three, four and five on each
                        ' side.
                        NewtonIntp(DataIndex - 2, DataIndex + 1, Index)
                        If Flg_SaveFileFormat = 0 Then
                            NewtonIntpI0(DataIndex - 2, DataIndex + 1, Index)
                        End If
                    Case EndPoint - 2
                        NewtonIntp(DataIndex - 2, DataIndex + 1, Index)
                        If Flg_SaveFileFormat = 0 Then
                            NewtonIntpI0(DataIndex - 2, DataIndex + 1, Index)
                        End If
                    ' Window DataIndex-3 to DataIndex+2: six points, degree five.
                    Case StartPoint + 3
                        NewtonIntp(DataIndex - 3, DataIndex + 2, Index)
                        If Flg_SaveFileFormat = 0 Then
                            NewtonIntpI0(DataIndex - 3, DataIndex + 2, Index)
                        End If
                    Case EndPoint - 3
                        NewtonIntp(DataIndex - 3, DataIndex + 2, Index)
                        If Flg_SaveFileFormat = 0 Then
                            NewtonIntpI0(DataIndex - 3, DataIndex + 2, Index)
                        End If
                    ' Window DataIndex-4 to DataIndex+3: eight points, degree seven.
                    Case StartPoint + 4
                        NewtonIntp(DataIndex - 4, DataIndex + 3, Index)
                        If Flg_SaveFileFormat = 0 Then
                            NewtonIntpI0(DataIndex - 4, DataIndex + 3, Index)
                        End If
                    Case EndPoint - 4
                        NewtonIntp(DataIndex - 4, DataIndex + 3, Index)
                        If Flg_SaveFileFormat = 0 Then
                            NewtonIntpI0(DataIndex - 4, DataIndex + 3, Index)
                        End If
                    Case Else
                        ' Case Else only runs for DataIndex from StartPoint+5 to EndPoint-5. Its
                        ' window of ten points, DataIndex-5 to DataIndex+4, therefore stays
                        ' inside StartPoint..EndPoint-1. The fit is degree nine.
                        NewtonIntp(DataIndex - 5, DataIndex + 4, Index)
                        If Flg_SaveFileFormat = 0 Then
                            NewtonIntpI0(DataIndex - 5, DataIndex + 4, Index)
                        End If
                End Select
            Next Index
        Catch ex As Exception
            ' Any exception ends interpolation with Flg_Interpolation still at 1, so the file is
            ' reported as not interpolated and is not saved.
            Exit Sub
        End Try
        ' For PF output the grid is turned back into angles, and the second count rate is rebuilt
        ' from Mt and the interpolated I0_cps by inverting CalcMt. Transmission uses I0 times
        ' exp(-Mt), so Mt 1 with I0 1000 gives about 367.9. Fluorescence multiplies, so Mt 0.2
        ' with I0 1000 gives 200.
        If Flg_SaveFileFormat = 0 Then
            For Index = 0 To IntDataPoints - 1
                Int_Angle(Index) = cEtoA(IntEnergy(Index))
            Next Index
            If Flg_DetectionMode = 0 Then
                'Trans It = I0Exp(-Mt)
                For Index = 0 To IntDataPoints - 1
                    Int_It_cps(Index) = Math.Exp((Int_Mt(Index) * (-1))) *
                                               Int_I0_cps(Index)
                Next Index
            Else
                'Fluo
                For Index = 0 To IntDataPoints - 1
                    Int_It_cps(Index) = Int_Mt(Index) * Int_I0_cps(Index)
                Next Index
            End If
        End If
        Flg_Interpolation = 0
    End Sub
    ''' <summary>
    ''' Evaluates at IntEnergy(IntPoint) the polynomial through data points StartP to EndP and
    ''' stores the result in Int_Mt(IntPoint). The first loop builds divided differences in place;
    ''' after point Index is added, DiffMt(StartP) is saved as coefficient F(Index). The second loop
    ''' evaluates them by nesting. Example with points (0,0), (1,1) and (2,4): F is 0, 1, 1, and at
    ''' energy 3 the nesting gives 1, then 1*(3-1)+1 = 3, then 3*(3-0)+0 = 9.
    ''' </summary>
    Private Sub NewtonIntp(ByVal StartP As Integer,
                                         ByVal EndP As Integer,
                                         ByVal IntPoint As Integer)
        Dim DiffMt(10000) As Double
        Dim F(10000) As Double
        Dim Index As Integer
        Dim Index2 As Integer
        Dim NumP As Double
        For Index = StartP To EndP
            DiffMt(Index) = Mt(Index)
            If Index <> StartP Then
                For Index2 = Index - 1 To StartP Step -1
                    ' Two equal energies in the window make this divisor zero. In Double
                    ' arithmetic that gives infinity or NaN in the result rather than an
                    ' exception, so the Catch in NewtonInterpolation does not see it.
                    DiffMt(Index2) = (DiffMt(Index2 + 1) - DiffMt(Index2)) /
                                  (Energy(Index) - Energy(Index2))
                Next Index2
            End If
            F(Index) = DiffMt(StartP)
        Next Index
        'transform the interpotated  Mt
        NumP = F(EndP)
        For Index = EndP - 1 To StartP Step -1
            NumP = NumP * (IntEnergy(IntPoint) - Energy(Index)) + F(Index)
        Next Index
        Int_Mt(IntPoint) = NumP
        Array.Clear(DiffMt, StartP, EndP - StartP)
        Array.Clear(F, StartP, EndP - StartP)
    End Sub
    ''' <summary>
    ''' Same divided-difference build and nested evaluation as NewtonIntp, applied to I0_cps and
    ''' stored in Int_I0_cps(IntPoint).
    ''' </summary>
    Private Sub NewtonIntpI0(ByVal StartP As Integer,
                            ByVal EndP As Integer,
                            ByVal IntPoint As Integer)
        Dim DiffI0(10000) As Double
        Dim F(10000) As Double
        Dim Index As Integer
        Dim Index2 As Integer
        Dim NumP As Double
        For Index = StartP To EndP
            DiffI0(Index) = I0_cps(Index)
            If Index <> StartP Then
                For Index2 = Index - 1 To StartP Step -1
                    DiffI0(Index2) = (DiffI0(Index2 + 1) - DiffI0(Index2)) /
                                  (Energy(Index) - Energy(Index2))
                Next Index2
            End If
            F(Index) = DiffI0(StartP)
        Next Index
        'transform the interpotated  I0
        NumP = F(EndP)
        For Index = EndP - 1 To StartP Step -1
            NumP = NumP * (IntEnergy(IntPoint) - Energy(Index)) + F(Index)
        Next Index
        Int_I0_cps(IntPoint) = NumP
        Array.Clear(DiffI0, StartP, EndP - StartP)
        Array.Clear(F, StartP, EndP - StartP)
    End Sub
#End Region

#Region "Save File"
    ''' <summary>
    ''' Writes a PF-format file beside the input. The output is the stored PF_Header lines with the
    ''' angle, mode and point count rewritten, followed by the interpolated rows from
    ''' CreatPfFormatData. Only PF input is handled; for the other input formats nothing is written
    ''' and Flg_SaveData stays 1.
    ''' </summary>
    Private Sub SavePfFormat(ByVal name As String, Points As Integer,
                             ByVal Flg As Integer, ByRef SaveName As String)
        Dim Index As Integer
        Dim FunitOutp As Integer
        Dim StrBuffer As String
        Dim IndexBuf As Integer
        Dim Str As String
        Select Case Flg_FileFormat
            Case 0     'PF
                Select Case Flg
                    Case 0                                                  '.qd file
                        ' A .qd name loses its last three characters and gains _Identifier.qd.
                        ' Example: data\a.qd with identifier intp becomes data\a_intp.qd.
                        SaveName = Mid(name, 1, Len(name) - 3) & "_" & Trim(Identifier) & ".qd"
                    Case 1
                        ' Other names are scanned from the end for a dot that comes before any
                        ' directory separator. With no dot in the file name, the suffix is added
                        ' to the whole name. With a dot, Replace given a start position returns
                        ' only the text from that position on, with dots turned into underscores,
                        ' so data\a.dat becomes data\a_dat_intp.qd.
                        For IndexBuf = Len(name) To 1 Step -1
                            StrBuffer = Mid(name, IndexBuf, 1)
                            If StrBuffer = IO.Path.DirectorySeparatorChar Then
                                SaveName = name & "_" & Trim(Identifier) & ".qd"
                                Exit For
                            ElseIf StrBuffer = "." Then
                                If Strings.Right(Trim(name), 3) = ".qd" Then
                                    SaveName =
                                Mid(name, 1, IndexBuf - 1) & "_" & Trim(Identifier) & ".qd"
                                Exit For
                                Else
                                    SaveName = Mid(name, 1, IndexBuf - 1) &
                                  Replace(name, ".", "_", IndexBuf, -1) & "_" & Trim(Identifier) & ".qd"
                                End If
                                Exit For
                            End If
                        Next IndexBuf
                End Select
                ' With overwriting off, an existing target is left alone and the file is reported
                ' as skipped.
                If Flg_OverWrite = 0 Then
                    If System.IO.File.Exists(SaveName) = True Then
                        Flg_SaveData = 2
                        FileClose()
                        Exit Sub
                    End If
                End If
                FunitOutp = FreeFile()
                Try
                    FileOpen(FunitOutp, SaveName, OpenMode.Output, OpenAccess.Default, OpenShare.Default)
                Catch ex As Exception
                    ' If the target cannot be opened, the routine returns with Flg_SaveData still
                    ' at 1, which is reported as Can Not Save a File.
                    Exit Sub
                End Try
                For Index = 0 To 3
                    PrintLine(FunitOutp, PF_Header(Index))
                Next Index
                PrintLine(FunitOutp, LSet(PF_Header(4), 41) & "Initial angle=" &
                      RSet(Format(Int_Angle(0), "##.00000"), 9) & " deg")
                If Flg_DetectionMode = 0 Then
                    PrintLine(FunitOutp, LSet(PF_Header(5), 11) & "Transmission( 2)" &
                                    Mid(PF_Header(5), 28, 22) & "Points=" &
                                         RSet(Trim(CStr(IntDataPoints)), 5))
                ElseIf Flg_DetectionMode = 1 Then
                    PrintLine(FunitOutp, LSet(PF_Header(5), 11) & "Fluorescence( 3)" &
                                    Mid(PF_Header(5), 28, 22) & "Points=" &
                                         RSet(Trim(CStr(IntDataPoints)), 5))
                Else
                    PrintLine(FunitOutp, LSet(PF_Header(5), 49) & "Points=" &
                                             RSet(Trim(CStr(IntDataPoints)), 5))
                End If
                PrintLine(FunitOutp, LSet(PF_Header(6), 49) & "Block =    1")
                PrintLine(FunitOutp, PF_Header(7))
                PrintLine(FunitOutp, PF_Header(8))

                ' Summary line: block number 1, the first and last grid angles and the grid point
                ' count, each right-aligned in a fixed width.
                PrintLine(FunitOutp, "     1" & RSet(Format(Int_Angle(0), "##.00000"), 15) &
                  RSet(Format(Int_Angle(IntDataPoints - 1), "##.00000"), 10) &
                     "          ***       1.00" & RSet(CStr(IntDataPoints), 10))
                ' Writes the last four stored header lines again, the final one being the Offset
                ' line.
                For Index = PF_Header_Line - 4 To PF_Header_Line - 1
                    PrintLine(FunitOutp, PF_Header(Index))
                Next Index
                CreatPfFormatData(Str)
                PrintLine(FunitOutp, Str)
                ' PF_Header is cleared after each write. The next file's ReadRawData refills it
                ' before its own save.
                Array.Clear(PF_Header, 0, PF_Header_Line)
                Str = ""
                Flg_SaveData = 0
                FileClose()
        End Select
    End Sub
    ''' <summary>
    ''' Writes an ex3 file made of Ex3_Header, one row per grid point, a blank line and [EX_END].
    ''' For PF input the names follow the rules in SavePfFormat, while ex3 input loses its last four
    ''' characters instead. For mt input nothing is written and Flg_SaveData stays 1.
    ''' </summary>
    Private Sub SaveExData(ByVal name As String, Points As Integer,
                           ByVal Flg As Integer, ByRef SaveName As String)
        Dim IndexBuf As Integer
        Dim Index As Integer
        Dim FunitOutp As Integer
        Dim StrBuffer As String
        Select Case Flg_FileFormat
            Case 0        'qd
                Select Case Flg
                    Case 0                                                  '.qd file
                        SaveName = Mid(name, 1, Len(name) - 3) & "_" & Trim(Identifier) & ".ex3"       'Save File name
                    Case 1      'other file
                        For IndexBuf = Len(name) To 1 Step -1
                            StrBuffer = Mid(name, IndexBuf, 1)
                            If StrBuffer = IO.Path.DirectorySeparatorChar Then                        'File Name Only
                                SaveName = name & "_" & Trim(Identifier) & ".ex3"  'Save File name
                                Exit For
                            ElseIf StrBuffer = "." Then                   'Find Separator "."
                                If Strings.Right(Trim(name), 3) = ".qd" Then
                                    SaveName = Mid(name, 1, IndexBuf - 1) & "_" & Trim(Identifier) & ".ex3" 'Save File name
                                    Exit For
                                Else
                                    SaveName = Mid(name, 1, IndexBuf - 1) &
                           Replace(name, ".", "_", IndexBuf, -1) & "_" & Trim(Identifier) & ".ex3"  'Save File name
                                End If
                                Exit For
                            End If
                        Next IndexBuf
                End Select
            Case 1      'rex/ex3
                ' Example: data\s.ex3 with identifier intp becomes data\s_intp.ex3.
                SaveName = Mid(name, 1, Len(name) - 4) & "_" & Trim(Identifier) & ".ex3"
            Case 2
                Exit Sub
        End Select
        'Save Routine
        If Flg_OverWrite = 0 Then
            If System.IO.File.Exists(SaveName) = True Then
                Flg_SaveData = 2
                FileClose()
                Exit Sub
            End If
        End If
        FunitOutp = FreeFile()
        Try
            FileOpen(FunitOutp, SaveName, OpenMode.Output, OpenAccess.Default, OpenShare.Default)      'Open  for output
        Catch ex As Exception
            Exit Sub
        End Try
        ' Print adds no line end, and the PrintLine after it ends the [EX_BEGIN] line. Ex3_Header
        ' must therefore finish with that marker and no newline, which both of its builders do.
        Print(FunitOutp, Ex3_Header)
        PrintLine(FunitOutp)
        For Index = 0 To Points - 1                               'ver.601 from 0
            ' Each row holds the energy with eight decimals, then TAB(17) moves to column 17
            ' before Mt with eight decimals. Example: 8000.5 and 1.234 give 8000.50000000, padding
            ' to column 17, then 1.23400000.
            PrintLine(FunitOutp,
                      Format(IntEnergy(Index), "######.00000000"),
                        TAB(17), Format(Int_Mt(Index), "0.00000000"))
        Next Index
        PrintLine(FunitOutp)
        PrintLine(FunitOutp, "[EX_END]")
        Ex3_Header = ""
        Flg_SaveData = 0
        FileClose()
    End Sub
    ''' <summary>
    ''' Writes only the energy and Mt rows, in the same layout as the ex3 rows, with no header or
    ''' markers. Every input format is accepted: ex3 names lose four characters and mt names three
    ''' before _Identifier.mt is added.
    ''' </summary>
    Private Sub SaveMtFile(ByVal Name As String, Points As Integer,
                           ByVal Flg As Integer, ByRef SaveName As String)
        Dim IndexBuf As Integer
        Dim Index As Integer
        Dim FunitOutp As Integer
        Dim StrBuffer As String
        Select Case Flg_FileFormat
            Case 0        'qd
                Select Case Flg
                    Case 0    '.qd file
                        SaveName = Mid(Name, 1, Len(Name) - 3) & "_" & Trim(Identifier) & ".mt"      'Save File name
                    Case 1 'other file
                        For IndexBuf = Len(Name) To 1 Step -1
                            StrBuffer = Mid(Name, IndexBuf, 1)
                            If StrBuffer = IO.Path.DirectorySeparatorChar Then                        'File Name Only
                                SaveName = Name & "_" & Trim(Identifier) & ".mt"  'Save File name
                                Exit For
                            ElseIf StrBuffer = "." Then                   'Find Separator "."
                                If Strings.Right(Trim(Name), 3) = ".qd" Then
                                    SaveName = Mid(Name, 1, IndexBuf - 1) & "_" & Trim(Identifier) & ".mt" 'Save File name
                                    Exit For
                                Else
                                    SaveName = Mid(Name, 1, IndexBuf - 1) &
                                  Replace(Name, ".", "_", IndexBuf, -1) & "_" &
                                   Trim(Identifier) & ".mt"  'Save File name
                                End If
                                Exit For
                            End If
                        Next IndexBuf
                End Select
            Case 1      '1:rex/ex3

                SaveName = Mid(Name, 1, Len(Name) - 4) & "_" & Trim(Identifier) & ".mt"
            Case 2
                SaveName = Mid(Name, 1, Len(Name) - 3) & "_" & Trim(Identifier) & ".mt"
        End Select
        'Routine
        If Flg_OverWrite = 0 Then
            If System.IO.File.Exists(SaveName) = True Then
                Flg_SaveData = 2
                FileClose()
                Exit Sub
            End If
        End If
        FunitOutp = FreeFile()
        Try
            FileOpen(FunitOutp, SaveName, OpenMode.Output, OpenAccess.Default, OpenShare.Default)      'Open  for output
        Catch ex As Exception
            Exit Sub
        End Try
        For Index = 0 To Points - 1                               'ver.601 from 0
            PrintLine(FunitOutp,
                      Format(IntEnergy(Index), "######.00000000"),
                        TAB(17), Format(Int_Mt(Index), "0.00000000"))
        Next Index
        FileClose()
        Flg_SaveData = 0
    End Sub
    ''' <summary>
    ''' Writes to SaveFilePath using only the file name after the last backslash. A path with no
    ''' backslash, or no folder picked, writes nothing and leaves Flg_SaveData at 1.
    ''' </summary>
    Private Sub SavePfFormattoOtherFolder(ByVal name As String, Points As Integer,
                                          ByVal Flg As Integer, ByRef SaveName As String)
        Dim Index As Integer
        Dim FunitOutp As Integer
        Dim StrBuffer As String
        Dim FileNameOnly As String
        Dim IndexBuf As Integer
        Dim Str As String
        'Get the Original File Name Only
        For IndexBuf = Len(name) To 1 Step -1
            StrBuffer = Mid(name, IndexBuf, 1)
            If StrBuffer = IO.Path.DirectorySeparatorChar Then                        'File Name Only
                FileNameOnly = Mid(name, IndexBuf + 1)
                Exit For
            ElseIf IndexBuf = 1 Then
                Exit Sub
            End If
        Next IndexBuf
        Select Case Flg_FileFormat
            Case 0     'PF
                Select Case Flg
                    Case 0                                                  '.qd file
                        FileNameOnly = Mid(FileNameOnly, 1, Len(FileNameOnly) - 3) & "_" & Trim(Identifier) & ".qd"    'Save File name
                    Case 1
                        ' In the bare file name the scan looks only for dots. With no dot it
                        ' reaches position 1 and appends the suffix. Example: a.dat gives
                        ' a_dat_intp.qd, and README gives README_intp.qd.
                        For IndexBuf = Len(FileNameOnly) To 1 Step -1
                            StrBuffer = Mid(FileNameOnly, IndexBuf, 1)
                            If StrBuffer = "." Then
                                If Strings.Right(Trim(FileNameOnly), 3) = ".qd" Then
                                    FileNameOnly = Mid(FileNameOnly, 1, Len(FileNameOnly) - 3) & "_" & Trim(Identifier) & ".qd"
                                    Exit For
                                Else
                                    FileNameOnly = Mid(FileNameOnly, 1, IndexBuf - 1) &
                                    Replace(FileNameOnly, ".", "_", IndexBuf, -1) & "_" & Trim(Identifier) & ".qd"
                                    Exit For
                                End If
                            ElseIf IndexBuf = 1 Then
                                FileNameOnly = FileNameOnly & "_" & Trim(Identifier) & ".qd"
                                Exit For
                            End If
                        Next IndexBuf
                End Select
                ' Unlike SavePfFormat, this routine places the output in SaveFilePath under the
                ' derived name. The header and row writing below match SavePfFormat line for line.
                If Len(SaveFilePath) = 0 Then Exit Sub
                SaveName = SaveFilePath & "\" & FileNameOnly
                If Flg_OverWrite = 0 Then
                    If System.IO.File.Exists(SaveName) = True Then
                        Flg_SaveData = 2
                        FileClose()
                        Exit Sub
                    End If
                End If
                FunitOutp = FreeFile()
                Try
                    FileOpen(FunitOutp, SaveName, OpenMode.Output, OpenAccess.Default, OpenShare.Default)      'open file
                Catch ex As Exception
                    Exit Sub
                End Try
                For Index = 0 To 3
                    PrintLine(FunitOutp, PF_Header(Index))
                Next Index
                PrintLine(FunitOutp, LSet(PF_Header(4), 41) & "Initial angle=" &
                      RSet(Format(Int_Angle(0), "##.00000"), 9) & " deg")
                If Flg_DetectionMode = 0 Then
                    PrintLine(FunitOutp, LSet(PF_Header(5), 11) & "Transmission( 2)" &
                                    Mid(PF_Header(5), 28, 22) & "Points=" &
                                         RSet(Trim(CStr(IntDataPoints)), 5))
                ElseIf Flg_DetectionMode = 1 Then
                    PrintLine(FunitOutp, LSet(PF_Header(5), 11) & "Fluorescence( 3)" &
                                    Mid(PF_Header(5), 28, 22) & "Points=" &
                                         RSet(Trim(CStr(IntDataPoints)), 5))
                Else
                    PrintLine(FunitOutp, LSet(PF_Header(5), 49) & "Points=" &
                                             RSet(Trim(CStr(IntDataPoints)), 5))
                End If

                PrintLine(FunitOutp, LSet(PF_Header(6), 49) & "Block =    1")
                PrintLine(FunitOutp, PF_Header(7))
                PrintLine(FunitOutp, PF_Header(8))

                PrintLine(FunitOutp, "     1" & RSet(Format(Int_Angle(0), "##.00000"), 15) &
                  RSet(Format(Int_Angle(IntDataPoints - 1), "##.00000"), 10) &
                     "          ***       1.00" & RSet(CStr(IntDataPoints), 10))
                For Index = PF_Header_Line - 4 To PF_Header_Line - 1
                    PrintLine(FunitOutp, PF_Header(Index))
                Next Index
                CreatPfFormatData(Str)
                PrintLine(FunitOutp, Str)
                Array.Clear(PF_Header, 0, PF_Header_Line)
                Str = ""
                Flg_SaveData = 0
                FileClose()
        End Select
    End Sub
    ''' <summary>
    ''' Same naming and output as SaveExData, but only the file name is kept and it is placed in
    ''' SaveFilePath. A path with no directory separator, mt input or an empty SaveFilePath each
    ''' return without writing.
    ''' </summary>
    Private Sub SaveExDataToOtherFolder(ByVal name As String, Points As Integer,
                                        ByVal Flg As Integer, ByRef SaveName As String)
        Dim Index As Integer
        Dim FunitOutp As Integer
        Dim StrBuffer As String
        Dim FileNameOnly As String
        Dim IndexBuf As Integer
        'Get the Original File Name Only
        For IndexBuf = Len(name) To 1 Step -1
            StrBuffer = Mid(name, IndexBuf, 1)
            If StrBuffer = IO.Path.DirectorySeparatorChar Then                        'File Name Only
                FileNameOnly = Mid(name, IndexBuf + 1)
                Exit For
            ElseIf IndexBuf = 1 Then
                Exit Sub
            End If
        Next IndexBuf
        Select Case Flg_FileFormat
            Case 0        'qd
                Select Case Flg
                    Case 0                                                  '.qd file
                        FileNameOnly = Mid(FileNameOnly, 1, Len(FileNameOnly) - 3) & "_" & Trim(Identifier) & ".ex3"       'Save File name
                    Case 1      'other file
                        For IndexBuf = Len(FileNameOnly) To 1 Step -1
                            StrBuffer = Mid(FileNameOnly, IndexBuf, 1)
                            If StrBuffer = "." Then                   'Find Separator "."
                                If Strings.Right(Trim(FileNameOnly), 3) = ".qd" Then
                                    FileNameOnly =
                                   Mid(FileNameOnly, 1, Len(FileNameOnly) - 3) & "_" & Trim(Identifier) & ".ex3" 'Save File name
                                    Exit For
                                Else
                                    FileNameOnly = Mid(FileNameOnly, 1, IndexBuf - 1) &
                           Replace(FileNameOnly, ".", "_", IndexBuf, -1) & "_" & Trim(Identifier) & ".ex3"  'Save File name
                                    Exit For
                                End If
                            ElseIf IndexBuf = 1 Then
                                FileNameOnly = FileNameOnly & "_" & Trim(Identifier) & ".ex3"
                                Exit For
                            End If
                        Next IndexBuf
                End Select
            Case 1      '1:rex/ex3
                FileNameOnly = Mid(FileNameOnly, 1, Len(FileNameOnly) - 4) & "_" & Trim(Identifier) & ".ex3"
            Case 2

                Exit Sub
        End Select
        'SaveFileName
        If Len(SaveFilePath) = 0 Then Exit Sub
        SaveName = SaveFilePath & "\" & FileNameOnly
        'ExportData
        If Flg_OverWrite = 0 Then
            If System.IO.File.Exists(SaveName) = True Then
                Flg_SaveData = 2
                FileClose()
                Exit Sub
            End If
        End If
        FunitOutp = FreeFile()
        Try
            FileOpen(FunitOutp, SaveName, OpenMode.Output, OpenAccess.Default, OpenShare.Default)      'open file
        Catch ex As Exception
            Exit Sub
        End Try
        Print(FunitOutp, Ex3_Header)
        PrintLine(FunitOutp)
        For Index = 0 To Points - 1                              'ver.601 from 0
            PrintLine(FunitOutp,
                      Format(IntEnergy(Index), "######.00000000"),
                        TAB(17), Format(Int_Mt(Index), "0.00000000"))
        Next Index
        PrintLine(FunitOutp)
        PrintLine(FunitOutp, "[EX_END]")
        Ex3_Header = ""
        Flg_SaveData = 0
        FileClose()
    End Sub
    ''' <summary>
    ''' Same rows as SaveMtFile, written under SaveFilePath using the bare file name. It accepts all
    ''' three input formats and returns without writing for a path with no separator or when no
    ''' folder has been picked.
    ''' </summary>
    Private Sub SaveMtFileToOtherFolder(ByVal name As String, Points As Integer,
                                        ByVal Flg As Integer, ByRef SaveName As String)
        Dim Index As Integer
        Dim FunitOutp As Integer
        Dim StrBuffer As String
        Dim FileNameOnly As String
        Dim IndexBuf As Integer
        'Get the Original File Name Only
        For IndexBuf = Len(name) To 1 Step -1
            StrBuffer = Mid(name, IndexBuf, 1)
            If StrBuffer = IO.Path.DirectorySeparatorChar Then                        'File Name Only
                FileNameOnly = Mid(name, IndexBuf + 1)
                Exit For
            ElseIf IndexBuf = 1 Then
                Exit Sub
            End If
        Next IndexBuf
        Select Case Flg_FileFormat
            Case 0        'qd
                Select Case Flg
                    Case 0                                                  '.qd file
                        FileNameOnly = Mid(FileNameOnly, 1, Len(FileNameOnly) - 3) & "_" & Trim(Identifier) & ".mt"       'Save File name
                    Case 1      'other file
                        For IndexBuf = Len(FileNameOnly) To 1 Step -1
                            StrBuffer = Mid(FileNameOnly, IndexBuf, 1)
                            If StrBuffer = "." Then                   'Find Separator "."
                                If Strings.Right(Trim(FileNameOnly), 3) = ".qd" Then
                                    FileNameOnly =
                                   Mid(FileNameOnly, 1, Len(FileNameOnly) - 3) & "_" & Trim(Identifier) & ".mt" 'Save File name
                                    Exit For
                                Else
                                    FileNameOnly = Mid(FileNameOnly, 1, IndexBuf - 1) &
                           Replace(FileNameOnly, ".", "_", IndexBuf, -1) & "_" & Trim(Identifier) & ".mt"  'Save File name
                                    Exit For
                                End If
                            ElseIf IndexBuf = 1 Then
                                FileNameOnly = FileNameOnly & "_" & Trim(Identifier) & ".mt"
                                Exit For
                            End If
                        Next IndexBuf
                End Select
            Case 1      '1:rex/ex3
                FileNameOnly = Mid(FileNameOnly, 1, Len(FileNameOnly) - 4) & "_" & Trim(Identifier) & ".mt"
            Case 2
                FileNameOnly = Mid(FileNameOnly, 1, Len(FileNameOnly) - 3) & "_" & Trim(Identifier) & ".mt"
        End Select
        'Set name
        If Len(SaveFilePath) = 0 Then Exit Sub
        SaveName = SaveFilePath & "\" & FileNameOnly
        If Flg_OverWrite = 0 Then
            If System.IO.File.Exists(SaveName) = True Then
                Flg_SaveData = 2
                FileClose()
                Exit Sub
            End If
        End If
        FunitOutp = FreeFile()
        Try
            FileOpen(FunitOutp, SaveName, OpenMode.Output, OpenAccess.Default, OpenShare.Default)      'open file
        Catch ex As Exception
            Exit Sub
        End Try
        For Index = 0 To Points - 1                               'ver.601 from 0
            PrintLine(FunitOutp,
                      Format(IntEnergy(Index), "######.00000000"),
                        TAB(17), Format(Int_Mt(Index), "0.00000000"))
        Next Index
        Flg_SaveData = 0
        FileClose()
    End Sub
#End Region


#Region "Function"
#Region "Folder/OverWrite"
    ''' <summary>
    ''' Switches between saving next to each input (Flg_SaveFolder 0) and saving into a chosen
    ''' folder (1). The folder controls are enabled only for the second choice.
    ''' </summary>
    Private Sub CBSaveSameFolder_CheckedChanged(sender As Object,
                                                   e As System.EventArgs) _
                                                    Handles CBSaveSameFolder.CheckedChanged
        Select Case CBSaveSameFolder.Checked
            Case True
                '"True"=0The Same Folder
                Flg_SaveFolder = 0
                TbSaveFolder.Enabled = False
                ButSaveFolder.Enabled = False
            Case False
                '"False"=1Other Folder
                Flg_SaveFolder = 1
                TbSaveFolder.Enabled = True
                ButSaveFolder.Enabled = True
                ' Only ButSaveFolder_Click sets SaveFilePath, which the other-folder save routines
                ' use. The text filled in here does not set the target, and with no folder picked
                ' those routines save nothing.
                If TbSaveFolder.TextLength = 0 Then
                    If Cur_Path_Param = "" Then Cur_Path_Param = Default_Path
                    TbSaveFolder.Text = Trim(Cur_Path_Param)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The picked folder becomes SaveFilePath and is shown in the text box. Cancelling keeps the
    ''' previous folder.
    ''' </summary>
    Private Sub ButSaveFolder_Click(sender As System.Object,
                                e As System.EventArgs) _
                                 Handles ButSaveFolder.Click
        Dim SFolder As New FolderBrowserDialog
        If SFolder.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            SaveFilePath = SFolder.SelectedPath
            TbSaveFolder.Text = Trim(SaveFilePath)
        End If
    End Sub
    ''' <summary>
    ''' Copies the check box into Flg_OverWrite, which every save routine tests before opening its
    ''' target.
    ''' </summary>
    Private Sub CBoverwrite_CheckedChanged(sender As System.Object,
                                  e As System.EventArgs) _
                                   Handles CBoverwrite.CheckedChanged
        Select Case CBoverwrite.Checked
            Case False
                Flg_OverWrite = 0
            Case True
                Flg_OverWrite = 1
        End Select
    End Sub
#End Region
#Region "Interporation Check Function"

    ''' <summary>
    ''' Linear scan over Energy(0) to Energy(DataPoints-1), so it works on unsorted data. With
    ''' DataPoints 0 or 1 it returns Energy(0).
    ''' </summary>
    Private Function MaxEnergy() As Double
        Dim Index As Integer
        Dim MaxE As Double
        MaxE = Energy(0)
        For Index = 1 To DataPoints - 1
            If Energy(Index) >= MaxE Then
                MaxE = Energy(Index)
            End If
        Next Index
        MaxEnergy = MaxE
    End Function
    ''' <summary>
    ''' Counterpart of MaxEnergy for the smallest energy. Together they give the range that
    ''' CheckFileEnergy compares the grid with.
    ''' </summary>
    Private Function MinEnergy() As Double
        Dim Index As Integer
        Dim MinE As Double
        MinE = Energy(0)
        For Index = 1 To DataPoints - 1
            If Energy(Index) <= MinE Then
                MinE = Energy(Index)
            End If
        Next Index
        MinEnergy = MinE
    End Function
#End Region
#Region "Control Form"
    ''' <summary>
    ''' Closes the handle to the mutex taken at load when the form closes.
    ''' </summary>
    Private Sub MulEIntp_Closed(ByVal sender As Object,
                             ByVal e As EventArgs) Handles MyBase.Closed
        AppMutex.Close()
        Me.Dispose()
    End Sub
    '******  Select File Format from File Open Dialog 2013.2.8 ******
    Private Sub ButSelectFormat_Click(sender As System.Object,
                              e As System.EventArgs) Handles ButSelectFormat.Click
        ' Reopens the format dialog once. On OK the shown file list and results are cleared, and
        ' adding and interpolating stay disabled until ButSelectFiles makes a new selection. The
        ' conversion label and file-name hint below are refreshed whether or not OK was chosen.
        Dim MFrm As MEIntSelectF = New MEIntSelectF
        If MFrm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            'Initialize
            ButInterpolation.Enabled = False
            ButAddFiles.Enabled = False
            TbFileNames.Text = ""
            TbSaveFileNames.Text = ""
            'OverWrite
            Select Case Flg_FileFormat
                Case 0 : LblInputFormat.Text = ("PF Format")
                Case 1 : LblInputFormat.Text = ("Rex Format (*.ex3)")
                Case 2 : LblInputFormat.Text = ("Mt File (*.mt)")
                Case Else : LblInputFormat.Text = ("Error")
            End Select
            Select Case Flg_SaveFileFormat
                Case 0 : LblOutputFormat.Text = ("PF Format (*.qd)")
                Case 1 : LblOutputFormat.Text = ("Rex Format (*.ex3)")
                Case 2 : LblOutputFormat.Text = ("Mt File (*.mt)")
                Case Else : LblOutputFormat.Text = ("Error")
            End Select
        End If
        If Flg_FileFormat = 0 Then
            If Flg_SaveFileFormat = 1 Then
                If Flg_DetectionMode = 0 Then
                    If Flg_Angle = 0 Then
                        LblConvParameter.Text =
                         ("Mode:Trans, Angle:Obs, Abs:" & Trim(AbsAtom) & ", Edge:" & Trim(AbsEdge))
                    ElseIf Flg_Angle = 1 Then
                        LblConvParameter.Text =
                      ("Mode:Trans, Angle:Cal, Abs:" & Trim(AbsAtom) & ", Edge:" & Trim(AbsEdge))
                    End If
                ElseIf Flg_DetectionMode = 1 Then
                    If Flg_Angle = 0 Then
                        LblConvParameter.Text =
                        ("Mode:Fluo, Angle:Obs, Abs:" & Trim(AbsAtom) & ", Edge:" & Trim(AbsEdge))
                    ElseIf Flg_Angle = 1 Then
                        LblConvParameter.Text =
                        ("Mode:Fluo, Angle:Cal, Abs:" & Trim(AbsAtom) & ", Edge:" & Trim(AbsEdge))
                    End If
                End If
            Else
                'dummy='qd'
                If Flg_DetectionMode = 0 Then
                    If Flg_Angle = 0 Then
                        LblConvParameter.Text =
                        ("Mode:Trans, Angle:Obs")
                    ElseIf Flg_Angle = 1 Then
                        LblConvParameter.Text =
                           ("Mode:Trans, Angle:Cal")
                    End If
                ElseIf Flg_DetectionMode = 1 Then
                    If Flg_Angle = 0 Then
                        LblConvParameter.Text =
                       ("Mode:Fluo, Angle:Obs")
                    ElseIf Flg_Angle = 1 Then
                        LblConvParameter.Text =
                        ("Mode:Fluo, Angle:Cal")
                    End If
                End If
            End If
        Else : LblConvParameter.Text = ("")
        End If
        Select Case Flg_SaveFileFormat
            Case 0 : LblIdentifier.Text =
             "File name is Original file name_""Identifier "".qd"
            Case 1 : LblIdentifier.Text =
             "File name is Original file name_""Identifier "".ex3"
            Case 2 : LblIdentifier.Text =
               "File name is Original file name_""Identifier "".mt"
        End Select
    End Sub
#End Region
#Region "Convert function"
    ''' <summary>
    ''' Converts one angle column to energy with cAtoE, rounded to eight decimals: Angle_Obs when
    ''' Flg_Angle is 0, Angle_Cal when it is 1. Any other Flg_Angle leaves Flg_CalcEnergy at 1.
    ''' </summary>
    Private Sub CalcEnergy()
        Dim Index As Integer
        Try
            If Flg_Angle = 0 Then               'Obs Energy Calc
                For Index = 0 To DataPoints - 1
                    Energy(Index) = Math.Round(cAtoE(Angle_Obs(Index)), 8)
                Next Index
            ElseIf Flg_Angle = 1 Then           'Cal Energy Calc
                For Index = 0 To DataPoints - 1
                    Energy(Index) = Math.Round(cAtoE(Angle_Cal(Index)), 8)
                Next Index
            Else
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try
        Flg_CalcEnergy = 0
    End Sub
    ''' <summary>
    ''' Forms Mt from the two count columns. Transmission (mode 0) takes -ln(It/I0), so I0 1000 and
    ''' It 368 give about 1.0; fluorescence (mode 1) takes the plain ratio. Any other mode leaves
    ''' Flg_CalcMt at 1. A zero or negative count gives infinity or NaN rather than an exception, so
    ''' the file still passes this step.
    ''' </summary>
    Private Sub CalcMt()
        Dim Index As Integer
        Try
            Select Case Flg_DetectionMode
                Case 0        'Trans
                    For Index = 0 To DataPoints - 1
                        Mt(Index) = -(Math.Log((It(Index) / I0(Index))))
                    Next Index
                Case 1        'Fluo
                    For Index = 0 To DataPoints - 1
                        Mt(Index) = It(Index) / I0(Index)
                    Next Index
                Case Else     'Others
                    Exit Sub
            End Select
        Catch ex As Exception
            Exit Sub
        End Try
        Flg_CalcMt = 0
    End Sub
    ''' <summary>
    ''' Converts an angle in degrees to energy: EAfactor divided by 2*BL_Dcryst*sin(angle). Example:
    ''' at 30 degrees the sine is 0.5, so the result is EAfactor/BL_Dcryst.
    ''' </summary>
    Private Function cAtoE(ByVal angle As Double) As Double
        cAtoE = EAfactor / (2 * BL_Dcryst * Math.Sin((angle / 180) * Math.PI))
    End Function
    ''' <summary>
    ''' Inverse of cAtoE, returning degrees from Asin, so the energy EAfactor/BL_Dcryst gives 30
    ''' again. An energy below EAfactor/(2*BL_Dcryst) puts the Asin argument above 1 and gives NaN.
    ''' </summary>
    Private Function cEtoA(ByVal energy As Double) As Double
        cEtoA = (Math.Asin((EAfactor / (2 * BL_Dcryst)) / energy)) / Math.PI * 180
    End Function
    ''' <summary>
    ''' Builds a complete ex3 header for PF input from the fields ReadRawData cut out: date and
    ''' time, sample name, the given Atom and Edge, measure mode, crystal and 2D value. The
    ''' remaining keys are left empty. The header ends with a blank line and [EX_BEGIN] without a
    ''' newline, which the ex3 writers complete.
    ''' </summary>
    Private Sub CreatEx3Header(ByVal Atom As String, ByVal Edge As String)
        Ex3_Header = "[EX_DATA]" & vbNewLine
        Ex3_Header = Ex3_Header & "*DATE=" & Header_Date & "[" & Header_Time & "]" & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_SAMPLE=" & Header_FileName & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_ATOM=" & Trim(Atom) & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_EDGE=" & Trim(Edge) & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_COMMENT=" & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_GONIO=" & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_ATTACHIMENT=" & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_TARGET=" & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_FILAMENT=" & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_MEASURE=" & Trim(Measure_Mode) & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_I0_DETECTOR=" & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_I_DETECTOR=" & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_CRYSTAL= " & Header_Mono & vbNewLine      '-2.7 to -3.2 因小数点後に半角ｽﾍﾟｰｽ２つ必要
        Ex3_Header = Ex3_Header & "*EX_2D=" & Header_2D & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_KV=" & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_MA=" & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_SLIT_DS=" & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_SLIT_RS=" & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_SLIT_H=" & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_REPEAT=" & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_AREA1=" & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_AREA2=" & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_AREA3=" & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_AREA4=" & vbNewLine
        Ex3_Header = Ex3_Header & "*EX_AREA5=" & vbNewLine
        Ex3_Header = Ex3_Header & vbNewLine
        Ex3_Header = Ex3_Header & "[EX_BEGIN]"
    End Sub

    ''' <summary>
    ''' Appends one fixed-width row per grid point to s: the interpolated angle in both of the first
    ''' two columns, 1.00 as the dwell time, then Int_I0_cps and Int_It_cps with six decimals. With
    ''' a dwell time of 1, reading the file back gives the same rates. RSet keeps only the leftmost
    ''' nine characters, so a rate of 100000 prints as 100000.00. The block ends with the character
    ''' of code 26.
    ''' </summary>
    Private Sub CreatPfFormatData(ByRef s As String)
        Dim Index As Integer
        'Create Data
        For Index = 0 To IntDataPoints - 1      'ver.601 from 0
            s = s & RSet(Format(Int_Angle(Index), "##.00000"), 10) &
                             RSet(Format(Int_Angle(Index), "##.00000"), 10) &
                              RSet(Format(1, "##.00"), 10) & " " &
                               RSet(Format(Int_I0_cps(Index), "##.000000"), 9) & " " &
                                    RSet(Format(Int_It_cps(Index), "##.000000"), 9) & vbNewLine
        Next Index
        'Add Footer
        s = s & ChrW(26) & vbNewLine
    End Sub

#End Region

#End Region
End Class

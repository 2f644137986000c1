' Handles the form's startup, the choice of data files and the save-folder options for a batch
' smoothing tool. On load it takes a named mutex so a second copy of the program quits, fills the
' controls and shared flags with defaults, then keeps showing MEIntSelectF until it returns OK and
' labels the input and output formats from the flags it leaves. The select and add buttons fill
' the shared ReadFileName array and NumFiles (at most 1000 entries), list the names in TbFileNames
' and enable the smoothing button. The block-count combo enables one to four groups of start/end
' boxes, whose TextChanged handlers keep neighbouring boundaries equal. The save-folder checkbox
' and browse button set Flg_SaveFolder and SaveFilePath.
Imports System.IO
Imports System.Threading
Imports MultiDataSmoothing.PublicVariable
Partial Public Class MDSmooth
    Inherits System.Windows.Forms.Form


#Region "Variables and Subroutines of QD format"
#Region "Initialization"
    ''' <summary>
    ''' Name of the system-wide mutex; any other process that creates a mutex with the same name
    ''' shares this one, which is how a second instance detects the first.
    ''' </summary>
    Private Shared AppName As String = "MutexMultiSmoothing"

    ''' <summary>
    ''' Order matters: the mutex check runs first so a second instance stops before touching
    ''' anything, defaults are set next, and the format labels are filled last because they read the
    ''' flags MEIntSelectF leaves behind.
    ''' </summary>
    Private Sub MDSmooth_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '----- Initialization ------------------------------
        'Mutex
        AppMutex = New Threading.Mutex(False, AppName)
        ' WaitOne with a zero timeout tries to take the mutex without waiting; False means another
        ' process already holds it. Exit Sub is needed because Application.Exit returns to this
        ' method, and without it the rest of the load would still run.
        If AppMutex.WaitOne(0, False) = False Then
            MessageBox.Show("The Application is already running", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
            Exit Sub
        End If
        '
        ButSelectFiles.Enabled = True
        ' Adding files appends after NumFiles, so the add button stays off until a first selection
        ' has filled the list.
        ButAddFiles.Enabled = False
        'Default folder 
        Default_Path = "C:\Documents and Settings\All Users\Documents"
        'Smoothing Block numbers
        CBSmoothBlock.SelectedIndex = 0
        'Smoothing Points
        CBSmoothPoints1.SelectedIndex = 3  '100points
        CBSmoothPoints2.SelectedIndex = 3  '100points
        CBSmoothPoints3.SelectedIndex = 3  '100points
        CBSmoothPoints4.SelectedIndex = 3  '100points
        'Smoothing step
        CBSmoothstep1.SelectedIndex = 0  'step 1
        CBSmoothstep2.SelectedIndex = 0  'step 1
        CBSmoothstep3.SelectedIndex = 0  'step 1
        CBSmoothstep4.SelectedIndex = 0  'step 1
        'Overwrite
        CBOverwrite.Checked = False
        ' Kept in step with the unchecked overwrite box so the flag and the control agree from the
        ' start.
        Flg_OverWrite = 0
        'Add Identifier
        TbIdentifier.Text = "s"
        'Save Folder
        CBSaveSameFolder.Checked = True  'Save to same folder
        ' Flag and enable states are set directly because CheckedChanged is raised only when the
        ' checked state actually changes, so the handler below may not run here.
        Flg_SaveFolder = 0               'Save to same folder
        TbSaveFolder.Enabled = False     'Disable to input the foldername
        ButSaveFolder.Enabled = False
        'Disable Converting
        ButAddFiles.Enabled = False
        ButDataSmoothing.Enabled = False
        ProgBar.Visible = False
        LblSmoothing.Visible = False
        '----- Select file format 
        Flg_FileFormat = 1
        Flg_SaveFileFormat = 1
        Dim SelectForm1 As New MEIntSelectF()
        ' A dialog closed any way other than OK, including the window's close box, is replaced by
        ' a new one, so the form cannot be used until a choice is confirmed.
        While (SelectForm1.ShowDialog() <> DialogResult.OK)
            SelectForm1 = New MEIntSelectF()
        End While
        '----- Set Labels
        '--- File Format
        Select Case Flg_FileFormat
            Case 0
                LblInputFormat.Text = "PF Format"
            Case 1
                LblInputFormat.Text = "Rex Format (*.ex3)"
            Case 2
                LblInputFormat.Text = "Mt File (*.mt)"
            Case Else
                LblInputFormat.Text = "Error"
        End Select
        Select Case Flg_SaveFileFormat
            Case 0
                LblOutputFormat.Text = "PF Format"
            Case 1
                LblOutputFormat.Text = "Rex Format (*.ex3)"
            Case 2
                LblOutputFormat.Text = "Mt File (*.mt)"
            Case Else
                LblOutputFormat.Text = "Error"
        End Select
        '--- Conversion setting
        If Flg_FileFormat = 0 Then 'qd format
            If Flg_SaveFileFormat = 1 Then  'Rex format
                If Flg_DetectionMode = 0 Then 'Trans mode
                    If Flg_Angle = 0 Then 'Observed angle 
                        LblConvParameter.Text = "Mode:Trans, Angle:Obs, Abs:" + Trim(AbsAtom) + ", Edge:" + Trim(AbsEdge)
                    ElseIf Flg_Angle = 1 Then 'Calculated angle
                        LblConvParameter.Text = "Mode:Trans, Angle:Cal, Abs:" + Trim(AbsAtom) + ", Edge:" + Trim(AbsEdge)
                    End If
                ElseIf Flg_DetectionMode = 1 Then 'Fluo mode
                    If Flg_Angle = 0 Then 'Observed angle 
                        LblConvParameter.Text = "Mode:Fluo, Angle:Obs, Abs:" + Trim(AbsAtom) + ", Edge:" + Trim(AbsEdge)
                    ElseIf Flg_Angle = 1 Then 'Calculated angle
                        LblConvParameter.Text = "Mode:Fluo, Angle:Cal, Abs:" + Trim(AbsAtom) + ", Edge:" + Trim(AbsEdge)
                    End If
                End If
            Else 'Other formats
                If Flg_DetectionMode = 0 Then 'Trans mode
                    If Flg_Angle = 0 Then 'Observed angle 
                        LblConvParameter.Text = "Mode:Trans, Angle:Obs"
                    ElseIf Flg_Angle = 1 Then 'Calculated angle
                        LblConvParameter.Text = "Mode:Trans, Angle:Cal"
                    End If
                ElseIf Flg_DetectionMode = 1 Then 'Fluo mode
                    If Flg_Angle = 0 Then 'Observed angle 
                        LblConvParameter.Text = "Mode:Fluo, Angle:Obs"
                    ElseIf Flg_Angle = 1 Then 'Calculated angle
                        LblConvParameter.Text = "Mode:Fluo, Angle:Cal"
                    End If
                End If
            End If
        Else
            LblConvParameter.Text = ""
        End If
        '---
        Select Case Flg_SaveFileFormat
            Case 0
                ' ControlChars.Quote puts double quotes around the word Identifier in the hint.
                LblIdentifier.Text = "File name is Original file name_" + ControlChars.Quote + "Identifier " + ControlChars.Quote + ".qd"
            Case 1
                LblIdentifier.Text = "File name is Original file name_" + ControlChars.Quote + "Identifier " + ControlChars.Quote + ".ex3"
            Case 2
                LblIdentifier.Text = "File name is Original file name_" + ControlChars.Quote + "Identifier " + ControlChars.Quote + ".mt"
        End Select
    End Sub

#End Region

#Region "Select Data Files"
    ''' <summary>
    ''' Replaces the whole file list with a new selection, unlike ButAddFiles_Click, which appends.
    ''' </summary>
    Private Sub ButSelectFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButSelectFiles.Click
        Dim File_Name As String
        Dim nn As Integer
        '===== Initial parameter ===
        If Cur_Path_Param = "" Then Cur_Path_Param = Default_Path
        If Directory.Exists(Cur_Path_Param) = False Then Cur_Path_Param = Default_Path
        '===== Select conversion data files (qd file) ==================================
        Dim fd As New OpenFileDialog
        ' One branch per input format; each sets its own filter but then follows the same steps:
        ' clear, collect, count, list, enable.
        Select Case Flg_FileFormat
            Case 0 'qd file
                fd.Filter = "QXAFS-Data file(*.qd)|*.qd|all files(*.*)|*.*"
                fd.InitialDirectory = Cur_Path_Param            'Initial directory
                fd.Multiselect = True
                '
                If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                    '
                    Array.Clear(ReadFileName, 0, 1000)
                    Array.Clear(SaveFileName, 0, 1000)
                    nn = 0
                    For Each File_Name In fd.FileNames
                        ' Files ending in .ex3, .rex, .intp, .qc, .sm or .mt are dropped silently
                        ' by the empty branches. A .qd file is stored with Flg_qdFile 0, and any
                        ' other ending (possible through the "all files" filter) with Flg_qdFile
                        ' 1. Strings.Right returns the whole name when it is shorter than the
                        ' count asked for.
                        If Strings.Right(Trim(File_Name), 4) = ".ex3" Then
                        ElseIf Strings.Right(Trim(File_Name), 4) = ".rex" Then
                        ElseIf Strings.Right(Trim(File_Name), 5) = ".intp" Then
                        ElseIf Strings.Right(Trim(File_Name), 3) = ".qc" Then
                        ElseIf Strings.Right(Trim(File_Name), 3) = ".sm" Then
                        ElseIf Strings.Right(Trim(File_Name), 3) = ".mt" Then
                        ElseIf Strings.Right(Trim(File_Name), 3) = ".qd" Then
                            ReadFileName(nn) = Trim(File_Name) : Flg_qdFile(nn) = 0 : nn = nn + 1
                        Else
                            ReadFileName(nn) = Trim(File_Name) : Flg_qdFile(nn) = 1 : nn = nn + 1
                        End If
                        ' The limit is checked after storing, so the thousandth name (index 999)
                        ' is the last one kept. Example: picking 1200 files keeps the first 1000
                        ' and shows the message once.
                        If nn = 1000 Then
                            MessageBox.Show("Can not Convert more than 1000 files at once", "Too many files", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit For
                        End If
                    Next
                    NumFiles = nn
                    ' When every chosen file was filtered out, NumFiles becomes 0 and the handler
                    ' returns before the buttons are enabled.
                    If nn = 0 Then StrReadFileNames = "No Data" : TbFileNames.Text = StrReadFileNames : Exit Sub
                    '
                    StrReadFileNames = Trim(ReadFileName(0)) + vbCrLf
                    For nn = 1 To NumFiles - 1
                        StrReadFileNames = StrReadFileNames + Trim(ReadFileName(nn)) + vbCrLf
                    Next nn
                    TbFileNames.Text = StrReadFileNames
                    ButAddFiles.Enabled = True : ButDataSmoothing.Enabled = True
                End If
            Case 1 'ex3 file (rex format)
                fd.Filter = "ex3 file(*.ex3)|*.ex3"
                fd.InitialDirectory = Cur_Path_Param            'Initial directory
                fd.Multiselect = True
                '
                If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                    '
                    Array.Clear(ReadFileName, 0, 1000)
                    Array.Clear(SaveFileName, 0, 1000)
                    nn = 0
                    For Each File_Name In fd.FileNames
                        ' Unlike the format 0 branch, names are not trimmed before the extension
                        ' test, and Flg_qdFile is not set; only names ending in .ex3 are kept.
                        If Strings.Right(File_Name, 4) = ".ex3" Then
                            ReadFileName(nn) = File_Name : nn = nn + 1
                        End If
                        If nn = 1000 Then
                            MessageBox.Show("Can not Convert more than 1000 files at once", "Too many files", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit For
                        End If
                    Next
                    NumFiles = nn
                    If nn = 0 Then StrReadFileNames = "No Data" : TbFileNames.Text = StrReadFileNames : Exit Sub
                    '
                    StrReadFileNames = Trim(ReadFileName(0)) + vbCrLf
                    For nn = 1 To NumFiles - 1
                        StrReadFileNames = StrReadFileNames + Trim(ReadFileName(nn)) + vbCrLf
                    Next nn
                    TbFileNames.Text = StrReadFileNames
                    ButAddFiles.Enabled = True : ButDataSmoothing.Enabled = True
                End If
            Case 2 'mt file (Minit tool)
                fd.Filter = "mt file(*.mt)|*.mt"
                fd.InitialDirectory = Cur_Path_Param            'Initial directory
                fd.Multiselect = True
                '
                If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                    '
                    Array.Clear(ReadFileName, 0, 1000)
                    Array.Clear(SaveFileName, 0, 1000)
                    nn = 0
                    For Each File_Name In fd.FileNames
                        ' Only names ending in .mt are kept; the others are skipped without a
                        ' message.
                        If Strings.Right(File_Name, 3) = ".mt" Then
                            ReadFileName(nn) = File_Name : nn = nn + 1
                        End If
                        If nn = 1000 Then
                            MessageBox.Show("Can not Convert more than 1000 files at once", "Too many files", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit For
                        End If
                    Next
                    NumFiles = nn
                    If nn = 0 Then StrReadFileNames = "No Data" : TbFileNames.Text = StrReadFileNames : Exit Sub
                    '
                    StrReadFileNames = Trim(ReadFileName(0)) + vbCrLf
                    For nn = 1 To NumFiles - 1
                        StrReadFileNames = StrReadFileNames + Trim(ReadFileName(nn)) + vbCrLf
                    Next nn
                    TbFileNames.Text = StrReadFileNames
                    ButAddFiles.Enabled = True : ButDataSmoothing.Enabled = True
                End If
        End Select
    End Sub

#End Region

#Region "Add Data Files"

    ''' <summary>
    ''' Appends the new selection after the existing NumFiles entries without clearing; the same
    ''' file picked twice is listed twice.
    ''' </summary>
    Private Sub ButAddFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButAddFiles.Click
        Dim File_Name As String
        Dim nn As Integer
        '===== Check default directory ===
        If Cur_Path_Param = "" Then Cur_Path_Param = Default_Path
        If Directory.Exists(Cur_Path_Param) = False Then Cur_Path_Param = Default_Path
        '===== Select conversion data files (qd file) ==================================
        Dim fd As New OpenFileDialog
        Select Case Flg_FileFormat
            Case 0 'qd file
                fd.Filter = "QXAFS-Data file(*.qd)|*.qd|all files(*.*)|*.*"
                fd.InitialDirectory = Cur_Path_Param            'Initial directory 
                fd.Multiselect = True
                '
                If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                    '
                    nn = NumFiles
                    ' The limit is checked before storing here, so when NumFiles is already 1000
                    ' nothing is added and the message appears at once. Example: 990 files listed
                    ' plus 20 chosen keeps 10 of them.
                    For Each File_Name In fd.FileNames
                        If nn = 1000 Then
                            MessageBox.Show("Can not Convert more than 1000 files at once", "Too many files", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit For
                        End If
                        ' Same extension rules as in ButSelectFiles_Click: listed endings are
                        ' dropped, .qd gets Flg_qdFile 0 and any other ending gets 1.
                        If Strings.Right(Trim(File_Name), 4) = ".ex3" Then
                        ElseIf Strings.Right(Trim(File_Name), 4) = ".rex" Then
                        ElseIf Strings.Right(Trim(File_Name), 5) = ".intp" Then
                        ElseIf Strings.Right(Trim(File_Name), 3) = ".qc" Then
                        ElseIf Strings.Right(Trim(File_Name), 3) = ".sm" Then
                        ElseIf Strings.Right(Trim(File_Name), 3) = ".mt" Then
                        ElseIf Strings.Right(Trim(File_Name), 3) = ".qd" Then
                            ReadFileName(nn) = Trim(File_Name) : Flg_qdFile(nn) = 0 : nn = nn + 1
                        Else
                            ReadFileName(nn) = Trim(File_Name) : Flg_qdFile(nn) = 1 : nn = nn + 1
                        End If
                    Next
                    NumFiles = nn
                    ' nn can be 0 only if the list was empty before and every newly chosen file
                    ' was filtered out.
                    If nn = 0 Then StrReadFileNames = "No Data" : TbFileNames.Text = StrReadFileNames : Exit Sub
                    '
                    StrReadFileNames = Trim(ReadFileName(0)) + vbCrLf
                    For nn = 1 To NumFiles - 1
                        StrReadFileNames = StrReadFileNames + Trim(ReadFileName(nn)) + vbCrLf
                    Next nn
                    TbFileNames.Text = StrReadFileNames
                    ButAddFiles.Enabled = True : ButDataSmoothing.Enabled = True
                End If
                '
            Case 1 'ex3 file (rex format)
                fd.Filter = "ex3 file(*.ex3)|*.ex3"
                fd.InitialDirectory = Cur_Path_Param            'Initial directory
                fd.Multiselect = True
                '
                If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                    '
                    nn = NumFiles
                    For Each File_Name In fd.FileNames
                        If nn = 1000 Then
                            MessageBox.Show("Can not Convert more than 1000 files at once", "Too many files", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit For
                        End If
                        If Strings.Right(File_Name, 4) = ".ex3" Then
                            ReadFileName(nn) = File_Name : nn = nn + 1
                        End If
                    Next
                    NumFiles = nn
                    If nn = 0 Then StrReadFileNames = "No Data" : TbFileNames.Text = StrReadFileNames : Exit Sub
                    '
                    StrReadFileNames = Trim(ReadFileName(0)) + vbCrLf
                    For nn = 1 To NumFiles - 1
                        StrReadFileNames = StrReadFileNames + Trim(ReadFileName(nn)) + vbCrLf
                    Next nn
                    TbFileNames.Text = StrReadFileNames
                    ' Only the smoothing button is enabled here; the add button must already have
                    ' been enabled to reach this handler.
                    ButDataSmoothing.Enabled = True
                End If
            Case 2 'mt file (Minit tool)
                fd.Filter = "mt file(*.mt)|*.mt"
                fd.InitialDirectory = Cur_Path_Param            'Initial directory
                fd.Multiselect = True
                '
                If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                    '
                    nn = NumFiles
                    For Each File_Name In fd.FileNames
                        If nn = 1000 Then
                            MessageBox.Show("Can not Convert more than 1000 files at once", "Too many files", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit For
                        End If
                        If Strings.Right(File_Name, 3) = ".mt" Then
                            ReadFileName(nn) = File_Name : nn = nn + 1
                        End If
                    Next
                    NumFiles = nn
                    If nn = 0 Then StrReadFileNames = "No Data" : TbFileNames.Text = StrReadFileNames : Exit Sub
                    '
                    StrReadFileNames = Trim(ReadFileName(0)) + vbCrLf
                    For nn = 1 To NumFiles - 1
                        StrReadFileNames = StrReadFileNames + Trim(ReadFileName(nn)) + vbCrLf
                    Next nn
                    TbFileNames.Text = StrReadFileNames
                    ButDataSmoothing.Enabled = True
                End If
        End Select
    End Sub

#End Region

#Region "Smoothing parameters and flag"

    ''' <summary>
    ''' Index 0 to 3 selects one to four blocks. Groups up to the chosen count are enabled and their
    ''' start/end boxes blanked; higher groups are disabled but keep their text. Blanking the boxes
    ''' raises the TextChanged handlers below, which already see the new index, so linked neighbours
    ''' are blanked too.
    ''' </summary>
    Private Sub CBSmoothBlock_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBSmoothBlock.SelectedIndexChanged
        Select Case CBSmoothBlock.SelectedIndex
            Case 0
                GBsmoothBlock1.Enabled = True
                TBSmoothSt1.Text = ""
                TBSmoothEd1.Text = ""
                GBsmoothBlock2.Enabled = False
                GBsmoothBlock3.Enabled = False
                GBsmoothBlock4.Enabled = False
            Case 1
                GBsmoothBlock1.Enabled = True
                GBsmoothBlock2.Enabled = True
                TBSmoothSt1.Text = ""
                TBSmoothEd1.Text = ""
                TBSmoothSt2.Text = ""
                TBSmoothEd2.Text = ""
                GBsmoothBlock3.Enabled = False
                GBsmoothBlock4.Enabled = False
            Case 2
                GBsmoothBlock1.Enabled = True
                GBsmoothBlock2.Enabled = True
                GBsmoothBlock3.Enabled = True
                TBSmoothSt1.Text = ""
                TBSmoothEd1.Text = ""
                TBSmoothSt2.Text = ""
                TBSmoothEd2.Text = ""
                TBSmoothSt3.Text = ""
                TBSmoothEd3.Text = ""
                GBsmoothBlock4.Enabled = False
            Case 3
                GBsmoothBlock1.Enabled = True
                GBsmoothBlock2.Enabled = True
                GBsmoothBlock3.Enabled = True
                GBsmoothBlock4.Enabled = True
                TBSmoothSt1.Text = ""
                TBSmoothEd1.Text = ""
                TBSmoothSt2.Text = ""
                TBSmoothEd2.Text = ""
                TBSmoothSt3.Text = ""
                TBSmoothEd3.Text = ""
                TBSmoothSt4.Text = ""
                TBSmoothEd4.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' The end of block 1 and the start of block 2 mirror each other once two or more blocks are
    ''' chosen. The echo from TBSmoothSt2_TextChanged writes back the same text the box already
    ''' holds.
    ''' </summary>
    Private Sub TBSmoothEd1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBSmoothEd1.TextChanged
        If CBSmoothBlock.SelectedIndex = 0 Then Exit Sub
        TBSmoothSt2.Text = TBSmoothEd1.Text
    End Sub

    Private Sub TBSmoothSt2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBSmoothSt2.TextChanged
        If CBSmoothBlock.SelectedIndex = 0 Then Exit Sub
        TBSmoothEd1.Text = TBSmoothSt2.Text
    End Sub

    ''' <summary>
    ''' The end of block 2 and the start of block 3 are linked only with three or four blocks (index
    ''' 2 or 3); with one or two blocks block 3 is unused.
    ''' </summary>
    Private Sub TBSmoothEd2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBSmoothEd2.TextChanged
        If CBSmoothBlock.SelectedIndex = 0 Then Exit Sub
        If CBSmoothBlock.SelectedIndex = 1 Then Exit Sub
        TBSmoothSt3.Text = TBSmoothEd2.Text
    End Sub

    Private Sub TBSmoothSt3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBSmoothSt3.TextChanged
        If CBSmoothBlock.SelectedIndex = 0 Then Exit Sub
        If CBSmoothBlock.SelectedIndex = 1 Then Exit Sub
        TBSmoothEd2.Text = TBSmoothSt3.Text
    End Sub

    ''' <summary>
    ''' The end of block 3 and the start of block 4 are linked only when all four blocks are chosen.
    ''' </summary>
    Private Sub TBSmoothEd3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBSmoothEd3.TextChanged
        If CBSmoothBlock.SelectedIndex <> 3 Then Exit Sub
        TBSmoothSt4.Text = TBSmoothEd3.Text
    End Sub

    Private Sub TBSmoothSt4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBSmoothSt4.TextChanged
        If CBSmoothBlock.SelectedIndex <> 3 Then Exit Sub
        TBSmoothEd3.Text = TBSmoothSt4.Text
    End Sub

#End Region

#Region "Save_Folder"


    ''' <summary>
    ''' Unchecking fills an empty folder box with the remembered path (or Default_Path) and takes
    ''' SaveFilePath from the box as it stands then. Checking again only resets the flag and
    ''' disables the inputs; SaveFilePath keeps its last value.
    ''' </summary>
    Private Sub CBSaveSameFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBSaveSameFolder.CheckedChanged
        Select Case CBSaveSameFolder.Checked
            Case True 'Same folder
                Flg_SaveFolder = 0
                TbSaveFolder.Enabled = False
                ButSaveFolder.Enabled = False
            Case False 'Assign the save folder
                Flg_SaveFolder = 1
                TbSaveFolder.Enabled = True
                ButSaveFolder.Enabled = True
                If TbSaveFolder.TextLength = 0 Then
                    If Cur_Path_Param = "" Then Cur_Path_Param = Default_Path
                    TbSaveFolder.Text = Trim(Cur_Path_Param)
                End If
                SaveFilePath = Trim(TbSaveFolder.Text)
        End Select
    End Sub

    ''' <summary>
    ''' SaveFilePath is set to the folder shown when the same-folder box is unchecked, and to the
    ''' folder the user picks in this browser. Text typed into TbSaveFolder does not change it.
    ''' </summary>
    Private Sub ButSaveFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButSaveFolder.Click
        Dim fb2 As New FolderBrowserDialog

        ' Cancelling the browser leaves both SaveFilePath and the text box unchanged.
        If fb2.ShowDialog() = DialogResult.OK Then
            SaveFilePath = fb2.SelectedPath
            TbSaveFolder.Text = Trim(SaveFilePath)
        End If
    End Sub

#End Region

#End Region

End Class

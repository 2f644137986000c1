Imports System.IO

Partial Public Class QConMain
    Inherits System.Windows.Forms.Form

    Private Shared AppName As String = "MutexSampleApp"

    Private Sub QConMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Create an object to reference the system mutex.
        AppMutex = New System.Threading.Mutex(False, AppName)

        ' Determine whether or not the mutex has been set by a previous instance
        ' of the application. Wait specifies if the method will wait for the 
        ' mutex to be released by another thread. The false parameter 
        ' specifies that the request for ownership does not continue until 
        ' the first mutex is resolved.
        If Not AppMutex.WaitOne(0, False) Then
            ' The mutex is already owned, so this instance of the
            ' application is closed.
            MessageBox.Show("The Application is already running", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The normal initialisation below is skipped because it sits in the Else branch.
            Application.Exit()
        Else
            ' This instance of the application owns the mutex, so process normally.

            PublicVariable.BL_User_Path = "C:\Documents and Settings\All Users\Documents"
            Flg_Read = 1 ' Verify File Reading End 0:End, 1:No read or No read end
            Flg_FileRead = 0 ' Default : 1

            LblLowMt.Visible = False
            LblHighMt.Visible = False
            LblLowE.Visible = False
            LblHighE.Visible = False
            LblGridE1.Visible = False
            LblGridE2.Visible = False
            LblGridE3.Visible = False
            LblAbs.Visible = False
            LblEnergy.Visible = False

            LblI0.Visible = False
            LblLowI0.Visible = False
            LblHighI0.Visible = False

            CBAbsAtom.SelectedIndex = 25
            CBEdge.SelectedIndex = 0

            CBSmoothBlock.SelectedIndex = 0
            CBSmoothPoints1.SelectedIndex = 3
            CBSmoothPoints2.SelectedIndex = 3
            CBSmoothPoints3.SelectedIndex = 3
            CBSmoothPoints4.SelectedIndex = 3
            CBSmoothstep1.SelectedIndex = 0
            CBSmoothstep2.SelectedIndex = 0
            CBSmoothstep3.SelectedIndex = 0
            CBSmoothstep4.SelectedIndex = 0

            CBDataConvert.Enabled = False
            CBDataConvert.Checked = True
            GBFileConvert.Enabled = True

            CBDataSmoothing.Checked = False
            CBDataSmoothing.Enabled = False
            GBDataSmoothing.Enabled = False

            CBInterpolation.Checked = False
            CBInterpolation.Enabled = False
            GBInterpolation.Enabled = False

            RButSelectRexFormat.Checked = True
            CBEtoAConstant.SelectedIndex = 0
            ConvertedFileSaveSToolStripMenuItem.Enabled = False
            ConvertedFileSaveSToolStripButton.Enabled = False
            SmoothedFileSaveToolStripMenuItem.Enabled = False
            SmoothFileSaveStripButton1.Enabled = False
            InterpolatedFileSaveStripButton1.Enabled = False
            InterpolatedFileSaveMenuItem.Enabled = False

            ButInterpolation.Enabled = False
            LblIntDataIs.Visible = False
            LblIntSourceData.Visible = False
            ButSaveSmData.Enabled = False
        End If
    End Sub

    Private Sub OpenOToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenOToolStripMenuItem.Click, OpenOToolStripButton.Click

        ' An empty or no-longer-existing remembered folder falls back to BL_User_Path.
        If PublicVariable.Cur_Path_Param = "" Then
            PublicVariable.Cur_Path_Param = PublicVariable.BL_User_Path
        End If
        If Not System.IO.Directory.Exists(PublicVariable.Cur_Path_Param) Then
            PublicVariable.Cur_Path_Param = PublicVariable.BL_User_Path
        End If
        Me.OpenFileDialog1.Filter = filefilter
        Me.OpenFileDialog1.InitialDirectory = PublicVariable.Cur_Path_Param
        If Me.OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PublicVariable.ReadFileName = OpenFileDialog1.FileName
            Flg_Read = 1 ' Verify File Reading End 0:End, 1:No read or No read end
            Me.Refresh()

            ' The extension test is case-sensitive on the trimmed name. ".EX3" or ".MT" files fall
            ' through to the raw scan reader.
            If Microsoft.VisualBasic.Right(Trim(PublicVariable.ReadFileName), 4) = ".ex3" Then
                'Data conversion, Smoothing and Interpolation are not executed.
                CBDataConvert.Checked = False
                ' The readers reset Flg_FileRead to 0 only at the end of a successful parse. Any
                ' early Exit Sub leaves it at 1, so the save and plot settings below are not
                ' touched.
                Flg_FileRead = 1 ' Initial Status   1:Initial Data, 0:Read Data End
                ReadEx3Data(PublicVariable.ReadFileName)
                Flg_Read = 0 ' Verify File Reading End 0:End, 1:No read or No read end

                If Flg_FileRead = 0 Then
                    'Radio Button Setting for File writting
                    If Me.RButSelectRexFormat.Checked = True Then
                        ConvertedFileSaveSToolStripMenuItem.Enabled = False
                        ConvertedFileSaveSToolStripButton.Enabled = False

                        EtoAConstanthcToolStripMenuItem.Enabled = False
                    ElseIf Me.RButSelectMtFile.Checked = True Then
                        ConvertedFileSaveSToolStripMenuItem.Enabled = True
                        ConvertedFileSaveSToolStripButton.Enabled = True

                        EtoAConstanthcToolStripMenuItem.Enabled = True
                    End If

                    ' PF output is disabled for ex3 data, so a checked PF choice is first moved to
                    ' Rex so that a disabled button is never the selected one.
                    If Me.RButSelectPFFormat.Checked = True Then
                        Me.RButSelectRexFormat.Checked = True
                    End If
                    RButSelectPFFormat.Enabled = False
                    RButSelectRexFormat.Enabled = True
                    RButSelectMtFile.Enabled = True

                    Flg_FileFormat = 1 ' 0:Raw Data, 1:Ex3 Data, 2:.mt Data
                End If

            ElseIf Microsoft.VisualBasic.Right(Trim(PublicVariable.ReadFileName), 3) = ".mt" Then
                'Data conversion, Smoothing and Interpolation are not executed.
                CBDataConvert.Checked = False
                Flg_FileRead = 1 ' Initial Status   1:Initial Data, 0:Read Data End
                ReadMtData(PublicVariable.ReadFileName)
                Flg_Read = 0 ' Verify File Reading End 0:End, 1:No read or No read end

                If Flg_FileRead = 0 Then
                    'Radio Button Setting for File writting
                    If Me.RButSelectPFFormat.Checked = True Then
                        Me.RButSelectMtFile.Checked = True
                    End If
                    If Me.RButSelectRexFormat.Checked = True Then
                        Me.RButSelectMtFile.Checked = True
                    End If
                    ConvertedFileSaveSToolStripMenuItem.Enabled = False
                    ConvertedFileSaveSToolStripButton.Enabled = False
                    EtoAConstanthcToolStripMenuItem.Enabled = False
                    RButSelectPFFormat.Enabled = False
                    RButSelectRexFormat.Enabled = False
                    RButSelectMtFile.Enabled = True
                    Flg_FileFormat = 2 ' 0:Raw Data, 1:Ex3 Data, 2:.mt Data
                End If
            Else
                Flg_FileRead = 1 ' Initial Status   1:Initial Data, 0:Read Data End
                ReadRawData(PublicVariable.ReadFileName)
                Flg_Read = 0 ' Verify File Reading End 0:End, 1:No read or No read end

                If Flg_FileRead = 0 Then

                    'Radio Button Setting for File writting
                    ConvertedFileSaveSToolStripMenuItem.Enabled = True
                    ConvertedFileSaveSToolStripButton.Enabled = True
                    EtoAConstanthcToolStripMenuItem.Enabled = True
                    ' Raw data allows all three save formats. The converted-file save and E-to-A
                    ' constant menu are disabled only while PF is selected.
                    If Me.RButSelectPFFormat.Checked = True Then
                        ConvertedFileSaveSToolStripMenuItem.Enabled = False
                        ConvertedFileSaveSToolStripButton.Enabled = False
                        EtoAConstanthcToolStripMenuItem.Enabled = False
                    End If

                    RButSelectPFFormat.Enabled = True
                    RButSelectRexFormat.Enabled = True
                    RButSelectMtFile.Enabled = True

                    Flg_FileFormat = 0 ' 0:Raw Data, 1:Ex3 Data, 2:.mt Data
                    ' Only raw data turns conversion back on; ex3 and .mt files already hold
                    ' energy and absorption.
                    CBDataConvert.Checked = True
                End If
            End If

            If Flg_FileRead = 0 Then
                PlotReadData()
                LblFileName.Text = Trim(PublicVariable.ReadFileName)

                CBDataSmoothing.Enabled = True
                CBInterpolation.Enabled = True

                ' Smoothed and interpolated save commands are disabled after every new read
                ' because any earlier results belong to the previous data.
                SmoothedFileSaveToolStripMenuItem.Enabled = False 'Save File
                SmoothFileSaveStripButton1.Enabled = False 'Save File(Ex3)
                InterpolatedFileSaveStripButton1.Enabled = False 'Save File(Ex3)
                InterpolatedFileSaveMenuItem.Enabled = False 'Save File
                LblIntDataIs.Visible = False
                LblIntSourceData.Visible = False

            Else
                Flg_Read = 1 ' Verify File Read End 0:End, 1:No read or No read end
            End If

        End If

    End Sub

    Private Sub ReadRawData(ByVal name As String)
        'Voigt100 Data file
        Dim FileNum As Integer
        Dim DataNum As Integer
        Dim Inputdata As String
        Dim fileReader As System.IO.StreamReader

        FileNum = FreeFile()
        ' FileClose with no argument closes every file opened through FileOpen. The StreamReader
        ' is a separate handle and is closed on its own.
        FileOpen(FileNum, name, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        'goto line 1
        fileReader = New System.IO.StreamReader(PublicVariable.ReadFileName)

        'goto line 2
        Inputdata = fileReader.ReadLine
        While Inputdata IsNot Nothing AndAlso Len(Trim(Inputdata)) = 0
            Inputdata = fileReader.ReadLine
        End While
        If Trim(Mid(Inputdata, 1, 7)) <> "9809" Then
            MessageBox.Show("Can not read the file", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            fileReader.Close()
            FileClose()
            Exit Sub
        End If


        PF_Header(0) = Inputdata

        'goto line 3
        Inputdata = fileReader.ReadLine
        Header_FileName = Mid(Inputdata, 1, 16)
        ' The two-digit year date "yy.mm.dd" becomes "20yy-mm-dd".
        Header_Date = "20" & Trim(Mid(Inputdata, 18, 8).Replace(".", "-"))
        ' Time is taken as h:mm or hh:mm with the seconds replaced by ":00". If column 31 holds
        ' ":", the hour has one digit and only 4 characters are taken.
        If Mid(Inputdata, 31, 1) = ":" Then
            Header_Time = Mid(Inputdata, 27, 4) & ":00"
        Else
            Header_Time = Mid(Inputdata, 27, 5) & ":00"
        End If

        PF_Header(1) = Inputdata

        'goto line 4-6
        Inputdata = fileReader.ReadLine
        PF_Header(2) = Inputdata

        Inputdata = fileReader.ReadLine
        PF_Header(3) = Inputdata

        Inputdata = fileReader.ReadLine
        Header_Mono = Trim(Mid(Inputdata, 8, 14))
        If Not IsNumeric(Trim(Mid(Inputdata, 27, 10))) Then
            MessageBox.Show("Illegal File Format", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fileReader.Close()
            FileClose()
            Exit Sub
        End If
        PublicVariable.BL_Dcryst = Trim(Mid(Inputdata, 27, 10))
        ' Header_2D is twice the crystal d spacing. With format "##.#####0" a spacing of 3.1356
        ' gives "6.271200".
        Header_2D = Trim(Format(PublicVariable.BL_Dcryst * 2#, ("##.#####0")))
        PF_Header(4) = Inputdata

        Inputdata = fileReader.ReadLine
        ' Any mode text other than "Transmission" is treated as fluorescence.
        Measure_Mode = Mid(Inputdata, 12, 12)
        'Transmittance or Fluorescence
        If Trim(Measure_Mode) = "Fluorescence" Then
            PublicVariable.Flg_DetectionMode = 1
            RButFluo.Checked = True
        ElseIf Trim(Measure_Mode) = "Transmission" Then
            PublicVariable.Flg_DetectionMode = 0
            RButTrans.Checked = True
        Else
            PublicVariable.Flg_DetectionMode = 1
            RButFluo.Checked = True
        End If

        PF_Header(5) = Inputdata

        'goto line 7
        PF_Header_Line = 6
        ' Header lines from index 6 up to and including the "Offset" line are kept in PF_Header.
        ' PF_Header_Line ends as the number of header lines stored (indices 0 to PF_Header_Line -
        ' 1). A file that ends before an "Offset" line or before the first data line is not read.
        Do
            PF_Header_Line = PF_Header_Line + 1
            Inputdata = fileReader.ReadLine
            PF_Header(PF_Header_Line - 1) = Inputdata
            'goto line 8
        Loop Until Inputdata Is Nothing OrElse Trim(Mid(Inputdata, 1, 10)) = "Offset"

        'goto line 10
        Inputdata = fileReader.ReadLine
        While Inputdata IsNot Nothing AndAlso Len(Trim(Inputdata)) = 0
            Inputdata = fileReader.ReadLine
        End While
        If Inputdata Is Nothing Then
            MessageBox.Show("Can not read the file", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            fileReader.Close()
            FileClose()
            Exit Sub
        End If


        DataNum = 0
        Try
            Do While True
                If Len(Inputdata) <> 0 Then
                    Angle_Cal(DataNum) = Trim(Mid(Inputdata, 1, 10))
                    Angle_Obs(DataNum) = Trim(Mid(Inputdata, 11, 10))
                    DwellTime(DataNum) = Trim(Mid(Inputdata, 21, 10))
                    I0(DataNum) = Trim(Mid(Inputdata, 31, 10))
                    It(DataNum) = Trim(Mid(Inputdata, 41, 10))
                    ' Counts are divided by dwell time to give rates. A non-numeric field throws
                    ' into the Catch, which abandons the whole file and leaves Flg_FileRead at 1.
                    I0_cps(DataNum) = I0(DataNum) / DwellTime(DataNum)
                    It_cps(DataNum) = It(DataNum) / DwellTime(DataNum)

                    DataNum = DataNum + 1
                End If

                ' Reading stops at physical end of file or at a line holding only Chr(26), the
                ' Ctrl-Z end-of-file marker.
                If fileReader.Peek() < 0 Then
                    Exit Do
                Else
                    Inputdata = fileReader.ReadLine
                    If Trim(Inputdata) = Chr(26) Then
                        Exit Do
                    End If
                End If

            Loop
        Catch ex As Exception
            MessageBox.Show("Illegal File Format", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fileReader.Close()
            FileClose()
            Exit Sub
        End Try

        fileReader.Close()
        FileClose()

        ' DataPoints is set only after the whole file has parsed. CalcEnergy and CalcMt loop up to
        ' it, and CalcMt uses the Flg_DetectionMode set from the header above.
        DataPoints = DataNum
        CalcEnergy()
        CalcMt()
        Flg_FileRead = 0 ' end Reading

    End Sub

    ''' <summary>
    ''' Layout is "[EX_DATA]" as the first non-blank line, then header lines up to "[EX_BEGIN]",
    ''' then energy/absorption lines up to "[EX_END]". The header, including both markers, is kept
    ''' in Ex3_Header joined with CR LF.
    ''' </summary>
    Private Sub ReadEx3Data(ByVal name As String)

        Dim FileNum As Integer
        Dim DataNum As Integer
        Dim k As Integer
        Dim Inputdata, Ch As String


        FileNum = FreeFile()
        FileOpen(FileNum, name, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)


        Try
            Do
                Inputdata = LineInput(FileNum)
            Loop Until Len(Trim(Inputdata)) <> 0
            If Trim(Inputdata) <> "[EX_DATA]" Then
                MessageBox.Show("Can not read the file", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                FileClose()
                Exit Sub
            End If

            Ex3_Header = Trim(Inputdata)
            Do
                Ex3_Header = Ex3_Header & vbCrLf
                Inputdata = Trim(LineInput(FileNum))
                Ex3_Header = Ex3_Header & Inputdata
            Loop Until Inputdata = "[EX_BEGIN]"


            DataNum = 0
            Inputdata = Trim(LineInput(FileNum))
            Do
                If Len(Inputdata) <> 0 Then
                    ' Energy and absorption are split at the first space or tab within the first
                    ' 14 characters. If there is none, the first 14 characters are taken as
                    ' energy. For "8979.5 0.123" the space is at position 7, giving energy
                    ' "8979.5" and absorption "0.123".
                    For k = 1 To 14
                        Ch = Mid(Inputdata, k, 1)
                        If Ch = " " Then
                            Energy(DataNum) = Trim(Mid(Inputdata, 1, k))
                            Mt(DataNum) = Trim(Mid(Inputdata, k + 1, Len(Inputdata) - k))
                            Exit For
                        ElseIf Ch = vbTab Then
                            Energy(DataNum) = Trim(Mid(Inputdata, 1, k))
                            Mt(DataNum) = Trim(Mid(Inputdata, k + 1, Len(Inputdata) - k))
                            Exit For
                        ElseIf k = 14 Then
                            Energy(DataNum) = Trim(Mid(Inputdata, 1, 14))
                            Mt(DataNum) = Trim(Mid(Inputdata, 15, Len(Inputdata) - 14))
                            Exit For
                        End If
                    Next k
                    ' Blank lines between data rows are skipped and not counted.
                    DataNum = DataNum + 1
                End If
                Inputdata = Trim(LineInput(FileNum))
            Loop Until Trim(Inputdata) = "[EX_END]"
        Catch ex As Exception
            MessageBox.Show("Illegal File Format", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            FileClose()
            Exit Sub
        End Try

        DataPoints = DataNum
        Flg_FileRead = 0 ' end Reading
        FileClose()

    End Sub

    ''' <summary>
    ''' Uses the same energy/absorption splitting as ex3 files, but with no header or markers: every
    ''' non-blank line is data, read until Peek reports end of file.
    ''' </summary>
    Private Sub ReadMtData(ByVal name As String)
        Dim FileNum As Integer
        Dim DataNum As Integer
        Dim k As Integer
        Dim Inputdata, Ch As String

        Try
            FileNum = FreeFile()
            FileOpen(FileNum, name, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        Catch ex As Exception
            MessageBox.Show("Can not read the file", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            FileClose()
            Exit Sub
        End Try

        Dim fileReader As StreamReader
        fileReader = New System.IO.StreamReader(name)

        DataNum = 0
        Inputdata = Trim(fileReader.ReadLine)
        Try
            Do While True
                If Len(Inputdata) <> 0 Then
                    For k = 1 To 14
                        Ch = Mid(Inputdata, k, 1)
                        If Ch = " " Then
                            Energy(DataNum) = Trim(Mid(Inputdata, 1, k))
                            Mt(DataNum) = Trim(Mid(Inputdata, k + 1, Len(Inputdata) - k))
                            Exit For
                        ElseIf Ch = vbTab Then
                            Energy(DataNum) = Trim(Mid(Inputdata, 1, k))
                            Mt(DataNum) = Trim(Mid(Inputdata, k + 1, Len(Inputdata) - k))
                            Exit For
                        ElseIf k = 14 Then
                            Energy(DataNum) = Trim(Mid(Inputdata, 1, 14))
                            Mt(DataNum) = Trim(Mid(Inputdata, 15, Len(Inputdata) - 14))
                            Exit For
                        End If
                    Next k
                    DataNum = DataNum + 1
                End If
                If fileReader.Peek() < 0 Then
                    Exit Do
                End If
                Inputdata = Trim(fileReader.ReadLine)
            Loop

        Catch ex As Exception
            MessageBox.Show("Illegal File Format", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fileReader.Close()
            FileClose()
            Exit Sub
        End Try


        fileReader.Close()
        FileClose()

        DataPoints = DataNum
        Flg_FileRead = 0 ' end Reading

    End Sub

    ''' <summary>
    ''' Flg_Angle 0 uses the observed angle and 1 the calculated angle. Any other value only warns
    ''' and leaves Energy as it was. Results are rounded to 8 decimals.
    ''' </summary>
    Private Sub CalcEnergy()
        Dim k As Integer = 0

        If PublicVariable.Flg_Angle = 0 Then
            'Obs data
            For k = 0 To DataPoints - 1
                Energy(k) = Math.Round(PublicFunc.cAtoE(Angle_Obs(k)), 8)
            Next k
        ElseIf PublicVariable.Flg_Angle = 1 Then
            'Cal data
            For k = 0 To DataPoints - 1
                Energy(k) = Math.Round(PublicFunc.cAtoE(Angle_Cal(k)), 8)
            Next k
        Else
            MessageBox.Show("Select Angle", "Caution !", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Fluorescence gives Mt = It / I0, so It = 2000 and I0 = 100000 give 0.02. Transmission gives
    ''' Mt = -ln(It / I0), so It = 36788 and I0 = 100000 give about 1.0. Any other Flg_DetectionMode leaves
    ''' Mt as it was.
    ''' </summary>
    Private Sub CalcMt()
        Dim k As Integer = 0

        If PublicVariable.Flg_DetectionMode = 1 Then
            'Fluorescence = 1
            For k = 0 To DataPoints - 1
                Mt(k) = Math.Round(It(k) / I0(k), 8)
            Next k
        ElseIf PublicVariable.Flg_DetectionMode = 0 Then
            'Transmittance = 0
            For k = 0 To DataPoints - 1
                Mt(k) = Math.Round(-Math.Log(It(k) / I0(k)), 8)
            Next k
        Else
            MessageBox.Show("Can not Calculate Mt/Mf", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

End Class

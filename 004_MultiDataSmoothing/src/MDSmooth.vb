' Declares a Windows Forms window and the state it keeps per instance for smoothing data from many
' files. It holds controls for picking input files, a save folder with same-folder and overwrite
' options, and four parallel smoothing blocks, plus fixed-size arrays and integer flags. Each
' block has start and end text boxes, point and step combo boxes, and a choice among no smoothing,
' SG and average. The constructor builds the controls through InitializeComponent before anything
' else runs. Dispose releases the components container before passing control to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MDSmooth
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses anywhere in this partial class bind to these controls'
    ''' events, so a renamed field must be renamed in those clauses too.
    ''' </summary>
    Friend WithEvents GBSaveFolder As System.Windows.Forms.GroupBox
    Friend WithEvents ButSaveFolder As System.Windows.Forms.Button
    Friend WithEvents TbSaveFolder As System.Windows.Forms.TextBox
    Friend WithEvents CBSaveSameFolder As System.Windows.Forms.CheckBox
    Friend WithEvents CBoverwrite As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ButDataSmoothing As System.Windows.Forms.Button
    Friend WithEvents TbSaveFileNames As System.Windows.Forms.TextBox
    Friend WithEvents TbFileNames As System.Windows.Forms.TextBox
    Friend WithEvents ButAddFiles As System.Windows.Forms.Button
    Friend WithEvents ButSelectFiles As System.Windows.Forms.Button
    Friend WithEvents GBDataSmoothing As System.Windows.Forms.GroupBox
    Friend WithEvents CBSmoothBlock As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    ''' <summary>
    ''' The same control set repeats for blocks 4 down to 1, told apart only by the trailing digit
    ''' in each name.
    ''' </summary>
    Friend WithEvents GBsmoothBlock4 As System.Windows.Forms.GroupBox
    Friend WithEvents CBSmoothstep4 As System.Windows.Forms.ComboBox
    Friend WithEvents CBSmoothPoints4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents RButNoSmooth4 As System.Windows.Forms.RadioButton
    Friend WithEvents RButSG4 As System.Windows.Forms.RadioButton
    Friend WithEvents RButAverage4 As System.Windows.Forms.RadioButton
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TBSmoothEd4 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TBSmoothSt4 As System.Windows.Forms.TextBox
    Friend WithEvents GBsmoothBlock3 As System.Windows.Forms.GroupBox
    Friend WithEvents CBSmoothstep3 As System.Windows.Forms.ComboBox
    Friend WithEvents CBSmoothPoints3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents RButNoSmooth3 As System.Windows.Forms.RadioButton
    Friend WithEvents RButSG3 As System.Windows.Forms.RadioButton
    Friend WithEvents RButAverage3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TBSmoothEd3 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TBSmoothSt3 As System.Windows.Forms.TextBox
    Friend WithEvents GBsmoothBlock2 As System.Windows.Forms.GroupBox
    Friend WithEvents CBSmoothstep2 As System.Windows.Forms.ComboBox
    Friend WithEvents CBSmoothPoints2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents RButNoSmooth2 As System.Windows.Forms.RadioButton
    Friend WithEvents RButSG2 As System.Windows.Forms.RadioButton
    Friend WithEvents RButAverage2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TBSmoothEd2 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TBSmoothSt2 As System.Windows.Forms.TextBox
    Friend WithEvents GBsmoothBlock1 As System.Windows.Forms.GroupBox
    Friend WithEvents CBSmoothstep1 As System.Windows.Forms.ComboBox
    Friend WithEvents CBSmoothPoints1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RButNoSmooth1 As System.Windows.Forms.RadioButton
    Friend WithEvents RButSG1 As System.Windows.Forms.RadioButton
    Friend WithEvents RButAverage1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TBSmoothEd1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TBSmoothSt1 As System.Windows.Forms.TextBox
    Friend WithEvents LblSmoothing As System.Windows.Forms.Label
    Friend WithEvents ProgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LblIdentifier As System.Windows.Forms.Label
    Friend WithEvents TbIdentifier As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ButReadSmData As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ButSelectFormat As System.Windows.Forms.Button
    Friend WithEvents GBFileFormat As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents LblInputFormat As System.Windows.Forms.Label
    Friend WithEvents LblOutputFormat As System.Windows.Forms.Label
    Friend WithEvents LblConvParameter As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim at class level declares a Private field; String fields stay Nothing until something
    ''' assigns them.
    ''' </summary>
    Dim Cur_Path_Param As String

    Dim Default_Path As String
    ''' <summary>
    ''' The trailing As String types both arrays. An upper bound of 999 gives 1000 slots, indices 0
    ''' to 999; any index past 999 throws IndexOutOfRangeException.
    ''' </summary>
    Dim ReadFileName(999), SaveFileName(999) As String
    Dim SaveFilePath As String
    Dim DataPoints As Integer
    ''' <summary>
    ''' The single As Double types every array in this list. An upper bound of 8911 gives each array
    ''' 8912 elements, all starting at 0.
    ''' </summary>
    Dim Energy(8911), Mt(8911), Mt_Smooth_Cal(8911), Mt_Smooth_Block1(8911), Mt_Smooth_Block2(8911), Mt_Smooth_Block3(8911), _
                Mt_Smooth_Block4(8911), Mt_Smooth(8911) As Double
    Dim NumFiles As Integer
    Dim Ex3_Header, StrReadFileNames, Identifier As String
    ''' <summary>
    ''' Holds 101 strings, indices 0 to 100.
    ''' </summary>
    Dim PF_Header(100) As String
    Dim PF_Header_Line As Integer                       'Header Line #
    Dim Header_FileName, Header_Date, Header_Time, Header_Mono, Header_2D, Measure_Mode As String
    Dim BL_Dcryst As Double   'information for Bl
    ''' <summary>
    ''' These arrays share the 8911 upper bound with Energy and Mt, so one index stays in range
    ''' across all of them.
    ''' </summary>
    Dim Angle_Obs(8911), Angle_Cal(8911), I0(8911), I0_cps(8911), I0_cps_Smooth_Cal(8911), I0_cps_Smooth_Block1(8911), _
    I0_cps_Smooth_Block2(8911), I0_cps_Smooth_Block3(8911), I0_cps_Smooth_Block4(8911), _
    I0_cps_Smooth(8911), I0_Smooth(8911), It(8911), It_cps(8911), It_Smooth(8911) As Double
    Dim DwellTime(8911) As Double                                     'data obtained for every measurement

    ''' <summary>
    ''' Integer fields start at 0 until assigned.
    ''' </summary>
    Dim Flg_OverWrite, Flg_SaveFolder, Flg_SetSmoothBlocks, Flg_ReadData, Flg_CheckSmoothArea, _
                    Flg_DoSmoothing, Flg_SaveData As Integer
    ''' <summary>
    ''' Flg_qdFile has the same 1000 slots as ReadFileName, one per file index; the three names
    ''' after it are scalar Integers.
    ''' </summary>
    Dim Flg_qdFile(999) As Integer, Flg_ReadRawData, Flg_CalcEnergy, Flg_CalcMt As Integer 'Flag for reading q file
    ''' <summary>
    ''' Shared makes this a single reference for the whole type rather than one per form, and it is
    ''' Nothing until assigned.
    ''' </summary>
    Private Shared AppMutex As System.Threading.Mutex

    ''' <summary>
    ''' A designer form creates its controls in InitializeComponent, so any setup added to this
    ''' constructor must come after the call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed resources are released only when disposing is True, meaning Dispose was
            ' called explicitly rather than from a finalizer. The Nothing check covers a form
            ' whose designer code never created a components container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally makes the base form release its own resources even if components.Dispose
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

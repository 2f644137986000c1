' Declares the designer half of the main window as a partial Windows Forms class. It holds
' references to the menu, file dialogs, combo boxes, radio buttons, text boxes, labels and picture
' box that the rest of the form works with, along with the form's per-instance data. That data is
' a set of fixed-size Double arrays for energy, Mt, I0, It, dwell time, angles and their smoothed
' and integrated variants, plus a data-point count, header strings and integer flags. The
' constructor runs InitializeComponent first, and Dispose releases the components container before
' handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class QConMain
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the partial class bind to these controls through
    ''' Handles clauses, and Friend exposes them across the assembly. Each reference is Nothing
    ''' until it is assigned.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenOToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConvertedFileSaveSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SmoothedFileSaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 終了XToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 内容CToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents インデックスIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 検索SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents バージョン情報AToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CBAbsAtom As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CBEdge As System.Windows.Forms.ComboBox
    Friend WithEvents RButTrans As System.Windows.Forms.RadioButton
    Friend WithEvents RButFluo As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RButAngleCalc As System.Windows.Forms.RadioButton
    Friend WithEvents RButAngleObs As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GBFileConvert As System.Windows.Forms.GroupBox
    Friend WithEvents LblEnergy As System.Windows.Forms.Label
    Friend WithEvents LblHighE As System.Windows.Forms.Label
    Friend WithEvents LblLowE As System.Windows.Forms.Label
    Friend WithEvents LblHighMt As System.Windows.Forms.Label
    Friend WithEvents LblLowMt As System.Windows.Forms.Label
    Friend WithEvents LblAbs As System.Windows.Forms.Label
    ''' <summary>
    ''' Smoothing blocks 1 and 2 declare parallel sets of controls: start and end text boxes, points
    ''' and step combo boxes, and an average/SG radio-button pair. Block 3 declares only its group
    ''' box and a step combo box.
    ''' </summary>
    Friend WithEvents TBSmoothSt1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TBSmoothEd1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RButAverage1 As System.Windows.Forms.RadioButton
    Friend WithEvents RButSG1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents PicBGraph As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GBsmoothBlock1 As System.Windows.Forms.GroupBox
    Friend WithEvents CBSmoothPoints1 As System.Windows.Forms.ComboBox
    Friend WithEvents CBSmoothstep1 As System.Windows.Forms.ComboBox
    Friend WithEvents GBsmoothBlock2 As System.Windows.Forms.GroupBox
    Friend WithEvents CBSmoothstep2 As System.Windows.Forms.ComboBox
    Friend WithEvents CBSmoothPoints2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents RButSG2 As System.Windows.Forms.RadioButton
    Friend WithEvents RButAverage2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TBSmoothEd2 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TBSmoothSt2 As System.Windows.Forms.TextBox
    Friend WithEvents GBsmoothBlock3 As System.Windows.Forms.GroupBox
    Friend WithEvents CBSmoothstep3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ButSaveSmData As System.Windows.Forms.Button
    Friend WithEvents ButReadSmData As System.Windows.Forms.Button
    Friend WithEvents GBSaveFileFormat As System.Windows.Forms.GroupBox
    Friend WithEvents RButSelectMtFile As System.Windows.Forms.RadioButton
    Friend WithEvents RButSelectRexFormat As System.Windows.Forms.RadioButton
    Friend WithEvents RButSelectPFFormat As System.Windows.Forms.RadioButton
    Friend WithEvents LblI0 As System.Windows.Forms.Label
    Friend WithEvents LblLowI0 As System.Windows.Forms.Label
    Friend WithEvents LblHighI0 As System.Windows.Forms.Label

    ''' <summary>
    ''' These header strings start as Nothing rather than empty, so code that reads them before a
    ''' file sets them gets Nothing.
    ''' </summary>
    Private Ex3_Header As String
    ''' <summary>
    ''' The bound 100 allocates 101 strings, indices 0 to 100, so any header index kept in
    ''' PF_Header_Line must stay within that range.
    ''' </summary>
    Private PF_Header(100) As String
    Private PF_Header_Line As Integer

    Private Header_FileName As String
    Private Header_Date As String
    Private Header_Time As String
    Private Header_Mono As String
    Private Header_2D As String
    Private Measure_Mode As String

    ''' <summary>
    ''' DataPoints is kept alongside the arrays below. Each array has 8912 slots, so a count above
    ''' 8912 would index past their ends.
    ''' </summary>
    Private DataPoints As Integer

    ''' <summary>
    ''' VB array bounds are upper indices, so each of these arrays holds 8912 Doubles at indices 0
    ''' through 8911. They are allocated zero-filled with the form, whether or not a file is ever
    ''' loaded.
    ''' </summary>
    Private Energy(8911) As Double
    Private Mt(8911) As Double
    Private Mt_Smooth_Cal(8911) As Double
    ''' <summary>
    ''' Both Mt and I0_cps get four block arrays, while only three GBsmoothBlock groups are declared
    ''' above.
    ''' </summary>
    Private Mt_Smooth_Block1(8911) As Double
    Private Mt_Smooth_Block2(8911) As Double
    Private Mt_Smooth_Block3(8911) As Double
    Private Mt_Smooth_Block4(8911) As Double


    Private Mt_Smooth(8911) As Double
    Private Int_Mt(8911) As Double
    Private Angle_Obs(8911) As Double
    Private Angle_Cal(8911) As Double
    Private Int_Angle(8911) As Double
    Private I0(8911) As Double
    Private I0_cps(8911) As Double
    Private I0_cps_Smooth_Cal(8911) As Double
    Private I0_cps_Smooth_Block1(8911) As Double
    Private I0_cps_Smooth_Block2(8911) As Double
    Private I0_cps_Smooth_Block3(8911) As Double
    Private I0_cps_Smooth_Block4(8911) As Double

    Private I0_cps_Smooth(8911) As Double
    Private I0_Smooth(8911) As Double
    Private Int_I0_cps(8911) As Double
    Private It(8911) As Double
    Private It_cps(8911) As Double
    Private It_Smooth(8911) As Double
    Private Int_It_cps(8911) As Double
    Private DwellTime(8911) As Double

    ''' <summary>
    ''' These Integer flags default to 0 until code assigns them, so 0 is the state a fresh form
    ''' starts in.
    ''' </summary>
    Private Flg_Read As Integer
    Private Flg_FileRead As Integer
    Private Flg_FileFormat As Integer
    Private Flg_IntFileRead As Integer
    Private Flg_RawData As Integer
    Private Flg_SaveFileFormat As Integer

    Private SmoothFileText As String

    ''' <summary>
    ''' A Dim at class level is Private. The filter uses the dialog's description|pattern pairs,
    ''' four of them, so FilterIndex 1 selects .qd and 4 selects all files.
    ''' </summary>
    Dim filefilter As String = "QXAFS-Data file(*.qd)|*.qd|ex3 file(*.ex3)|*.ex3|mt file(*.mt)|*.mt|all files(*.*)|*.*"


    ''' <summary>
    ''' Being Shared, one mutex reference exists for the whole process, however many QConMain
    ''' instances are created.
    ''' </summary>
    Private Shared AppMutex As System.Threading.Mutex

    ''' <summary>
    ''' The WithEvents fields are Nothing until InitializeComponent assigns them, so the constructor
    ''' calls it before any control is touched.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees that the base form's Dispose runs even if releasing the components
        ' container throws.
        Try
            ' When disposing is False, the call comes from finalization, so managed components are
            ' left alone. The container is also skipped when it was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

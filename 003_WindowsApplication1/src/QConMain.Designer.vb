Partial Class QConMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QConMain))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ConvertedFileSaveSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SmoothedFileSaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InterpolatedFileSaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.終了XToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EtoAConstanthcToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CBEtoAConstant = New System.Windows.Forms.ToolStripComboBox()
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.内容CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.インデックスIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.検索SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.バージョン情報AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CBAbsAtom = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CBEdge = New System.Windows.Forms.ComboBox()
        Me.RButTrans = New System.Windows.Forms.RadioButton()
        Me.RButFluo = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RButAngleCalc = New System.Windows.Forms.RadioButton()
        Me.RButAngleObs = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GBFileConvert = New System.Windows.Forms.GroupBox()
        Me.LblEnergy = New System.Windows.Forms.Label()
        Me.LblHighE = New System.Windows.Forms.Label()
        Me.LblLowE = New System.Windows.Forms.Label()
        Me.LblHighMt = New System.Windows.Forms.Label()
        Me.LblLowMt = New System.Windows.Forms.Label()
        Me.LblAbs = New System.Windows.Forms.Label()
        Me.TBSmoothSt1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TBSmoothEd1 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.RButAverage1 = New System.Windows.Forms.RadioButton()
        Me.RButSG1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RButNoSmooth1 = New System.Windows.Forms.RadioButton()
        Me.PicBGraph = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GBsmoothBlock1 = New System.Windows.Forms.GroupBox()
        Me.CBSmoothstep1 = New System.Windows.Forms.ComboBox()
        Me.CBSmoothPoints1 = New System.Windows.Forms.ComboBox()
        Me.GBsmoothBlock2 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CBSmoothstep2 = New System.Windows.Forms.ComboBox()
        Me.CBSmoothPoints2 = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.RButNoSmooth2 = New System.Windows.Forms.RadioButton()
        Me.RButSG2 = New System.Windows.Forms.RadioButton()
        Me.RButAverage2 = New System.Windows.Forms.RadioButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TBSmoothEd2 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TBSmoothSt2 = New System.Windows.Forms.TextBox()
        Me.GBsmoothBlock3 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CBSmoothstep3 = New System.Windows.Forms.ComboBox()
        Me.CBSmoothPoints3 = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.RButNoSmooth3 = New System.Windows.Forms.RadioButton()
        Me.RButSG3 = New System.Windows.Forms.RadioButton()
        Me.RButAverage3 = New System.Windows.Forms.RadioButton()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TBSmoothEd3 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TBSmoothSt3 = New System.Windows.Forms.TextBox()
        Me.GBsmoothBlock4 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.CBSmoothstep4 = New System.Windows.Forms.ComboBox()
        Me.CBSmoothPoints4 = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.RButNoSmooth4 = New System.Windows.Forms.RadioButton()
        Me.RButSG4 = New System.Windows.Forms.RadioButton()
        Me.RButAverage4 = New System.Windows.Forms.RadioButton()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TBSmoothEd4 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TBSmoothSt4 = New System.Windows.Forms.TextBox()
        Me.GBDataSmoothing = New System.Windows.Forms.GroupBox()
        Me.ButSaveSmData = New System.Windows.Forms.Button()
        Me.ButReadSmData = New System.Windows.Forms.Button()
        Me.ButSmoothing = New System.Windows.Forms.Button()
        Me.CBSmoothBlock = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CBDataConvert = New System.Windows.Forms.CheckBox()
        Me.CBDataSmoothing = New System.Windows.Forms.CheckBox()
        Me.CBInterpolation = New System.Windows.Forms.CheckBox()
        Me.LblFileName = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.OpenOToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ConvertedFileSaveSToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SmoothFileSaveStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.InterpolatedFileSaveStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.LblGridE1 = New System.Windows.Forms.Label()
        Me.LblGridE2 = New System.Windows.Forms.Label()
        Me.LblGridE3 = New System.Windows.Forms.Label()
        Me.GBInterpolation = New System.Windows.Forms.GroupBox()
        Me.LblIntDataIs = New System.Windows.Forms.Label()
        Me.ButInterpolation = New System.Windows.Forms.Button()
        Me.LblIntSourceData = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LblIntEFilename = New System.Windows.Forms.Label()
        Me.TBIntmemo = New System.Windows.Forms.TextBox()
        Me.ButMakeIntFile = New System.Windows.Forms.Button()
        Me.ButReadIntFile = New System.Windows.Forms.Button()
        Me.GBSaveFileFormat = New System.Windows.Forms.GroupBox()
        Me.RButSelectMtFile = New System.Windows.Forms.RadioButton()
        Me.RButSelectRexFormat = New System.Windows.Forms.RadioButton()
        Me.RButSelectPFFormat = New System.Windows.Forms.RadioButton()
        Me.LblI0 = New System.Windows.Forms.Label()
        Me.LblLowI0 = New System.Windows.Forms.Label()
        Me.LblHighI0 = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GBFileConvert.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PicBGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GBsmoothBlock1.SuspendLayout()
        Me.GBsmoothBlock2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GBsmoothBlock3.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GBsmoothBlock4.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GBDataSmoothing.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.GBInterpolation.SuspendLayout()
        Me.GBSaveFileFormat.SuspendLayout()
        Me.SuspendLayout()
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "ex3 file(*.ex3)|*.ex3"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.OptionToolStripMenuItem, Me.ヘルプHToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(889, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "File"
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenOToolStripMenuItem, Me.toolStripSeparator, Me.ConvertedFileSaveSToolStripMenuItem, Me.SmoothedFileSaveToolStripMenuItem, Me.InterpolatedFileSaveMenuItem, Me.toolStripSeparator1, Me.toolStripSeparator2, Me.終了XToolStripMenuItem})
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Size = New System.Drawing.Size(51, 20)
        Me.ファイルFToolStripMenuItem.Text = "File(&F)"
        '
        'OpenOToolStripMenuItem
        '
        Me.OpenOToolStripMenuItem.Image = CType(resources.GetObject("OpenOToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenOToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenOToolStripMenuItem.Name = "OpenOToolStripMenuItem"
        Me.OpenOToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenOToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.OpenOToolStripMenuItem.Text = "Open(&O)"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(208, 6)
        '
        'ConvertedFileSaveSToolStripMenuItem
        '
        Me.ConvertedFileSaveSToolStripMenuItem.Image = CType(resources.GetObject("ConvertedFileSaveSToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ConvertedFileSaveSToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ConvertedFileSaveSToolStripMenuItem.Name = "ConvertedFileSaveSToolStripMenuItem"
        Me.ConvertedFileSaveSToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.ConvertedFileSaveSToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ConvertedFileSaveSToolStripMenuItem.Text = "Save Converted File"
        '
        'SmoothedFileSaveToolStripMenuItem
        '
        Me.SmoothedFileSaveToolStripMenuItem.Image = CType(resources.GetObject("SmoothedFileSaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SmoothedFileSaveToolStripMenuItem.Name = "SmoothedFileSaveToolStripMenuItem"
        Me.SmoothedFileSaveToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.SmoothedFileSaveToolStripMenuItem.Text = "Save Smoothed File"
        '
        'InterpolatedFileSaveMenuItem
        '
        Me.InterpolatedFileSaveMenuItem.Image = CType(resources.GetObject("InterpolatedFileSaveMenuItem.Image"), System.Drawing.Image)
        Me.InterpolatedFileSaveMenuItem.Name = "InterpolatedFileSaveMenuItem"
        Me.InterpolatedFileSaveMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.InterpolatedFileSaveMenuItem.Text = "Save Interpolated File"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(208, 6)
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(208, 6)
        '
        '終了XToolStripMenuItem
        '
        Me.終了XToolStripMenuItem.Name = "終了XToolStripMenuItem"
        Me.終了XToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.終了XToolStripMenuItem.Text = "Quit(&X)"
        '
        'OptionToolStripMenuItem
        '
        Me.OptionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EtoAConstanthcToolStripMenuItem})
        Me.OptionToolStripMenuItem.Name = "OptionToolStripMenuItem"
        Me.OptionToolStripMenuItem.Size = New System.Drawing.Size(50, 20)
        Me.OptionToolStripMenuItem.Text = "Option"
        '
        'EtoAConstanthcToolStripMenuItem
        '
        Me.EtoAConstanthcToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CBEtoAConstant})
        Me.EtoAConstanthcToolStripMenuItem.Name = "EtoAConstanthcToolStripMenuItem"
        Me.EtoAConstanthcToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.EtoAConstanthcToolStripMenuItem.Text = "EtoA Constant [eV s]"
        '
        'CBEtoAConstant
        '
        Me.CBEtoAConstant.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBEtoAConstant.Items.AddRange(New Object() {"12398.52", "12398.1(Rex)"})
        Me.CBEtoAConstant.Name = "CBEtoAConstant"
        Me.CBEtoAConstant.Size = New System.Drawing.Size(80, 20)
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.内容CToolStripMenuItem, Me.インデックスIToolStripMenuItem, Me.検索SToolStripMenuItem, Me.toolStripSeparator5, Me.バージョン情報AToolStripMenuItem})
        Me.ヘルプHToolStripMenuItem.Enabled = False
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.ヘルプHToolStripMenuItem.Text = "Help(&H)"
        '
        '内容CToolStripMenuItem
        '
        Me.内容CToolStripMenuItem.Name = "内容CToolStripMenuItem"
        Me.内容CToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.内容CToolStripMenuItem.Text = "内容(&C)"
        '
        'インデックスIToolStripMenuItem
        '
        Me.インデックスIToolStripMenuItem.Name = "インデックスIToolStripMenuItem"
        Me.インデックスIToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.インデックスIToolStripMenuItem.Text = "インデックス(&I)"
        '
        '検索SToolStripMenuItem
        '
        Me.検索SToolStripMenuItem.Name = "検索SToolStripMenuItem"
        Me.検索SToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.検索SToolStripMenuItem.Text = "検索(&S)"
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        Me.toolStripSeparator5.Size = New System.Drawing.Size(130, 6)
        '
        'バージョン情報AToolStripMenuItem
        '
        Me.バージョン情報AToolStripMenuItem.Name = "バージョン情報AToolStripMenuItem"
        Me.バージョン情報AToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.バージョン情報AToolStripMenuItem.Text = "Version(&A)..."
        '
        'CBAbsAtom
        '
        Me.CBAbsAtom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBAbsAtom.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBAbsAtom.FormattingEnabled = True
        Me.CBAbsAtom.Items.AddRange(New Object() {"Li", "Be", "B", "C", "N", "O", "F", "Ne", "Na", "Mg", "Al", "Si", "P", "S", "Cl", "Ar", "K", "Ca", "Sc", "Ti", "V", "Cr", "Mn", "Fe", "Co", "Ni", "Cu", "Zn", "Ga", "Ge", "As", "Se", "Br", "Kr", "Rb", "Sr", "Y", "Zr", "Nb", "Mo", "Tc", "Ru", "Rh", "Pd", "Ag", "Cd", "In", "Sn", "Sb", "Te", "I", "Xe", "Cs", "Ba", "Hf", "Ta", "W", "Re", "Os", "Ir", "Pt", "Au", "Hg", "Tl", "Pb", "Bi", "Po", "At", "Rn", "Fr", "Ra", "La", "Ce", "Pr", "Nd", "Pm", "Sm", "Eu", "Gd", "Tb", "Dy", "Ho", "Er", "Tm", "Yb", "Lu", "Ac", "Th", "Pa", "U", "Np", "Pu", "Am", "Cm", "Bk", "Cf", "Es", "Fm", "Md", "No", "Lr", "Rf", "Db", "Sg", "Bh", "Hs", "Mt", "Ds", "Rg", "Uub", "Uut", "Uuq", "Uup", "Uuh", "Uus", "Uuo"})
        Me.CBAbsAtom.Location = New System.Drawing.Point(81, 32)
        Me.CBAbsAtom.Name = "CBAbsAtom"
        Me.CBAbsAtom.Size = New System.Drawing.Size(46, 24)
        Me.CBAbsAtom.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Abs Atom:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(37, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Edge:"
        '
        'CBEdge
        '
        Me.CBEdge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBEdge.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBEdge.FormattingEnabled = True
        Me.CBEdge.Items.AddRange(New Object() {"K", "L3", "L2", "L1"})
        Me.CBEdge.Location = New System.Drawing.Point(81, 59)
        Me.CBEdge.Name = "CBEdge"
        Me.CBEdge.Size = New System.Drawing.Size(46, 24)
        Me.CBEdge.TabIndex = 7
        '
        'RButTrans
        '
        Me.RButTrans.AutoSize = True
        Me.RButTrans.Checked = True
        Me.RButTrans.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButTrans.Location = New System.Drawing.Point(11, 18)
        Me.RButTrans.Name = "RButTrans"
        Me.RButTrans.Size = New System.Drawing.Size(109, 20)
        Me.RButTrans.TabIndex = 9
        Me.RButTrans.TabStop = True
        Me.RButTrans.Text = "Transmission"
        Me.RButTrans.UseVisualStyleBackColor = True
        '
        'RButFluo
        '
        Me.RButFluo.AutoSize = True
        Me.RButFluo.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RButFluo.Location = New System.Drawing.Point(11, 38)
        Me.RButFluo.Name = "RButFluo"
        Me.RButFluo.Size = New System.Drawing.Size(114, 17)
        Me.RButFluo.TabIndex = 10
        Me.RButFluo.TabStop = True
        Me.RButFluo.Text = "Fluorescence"
        Me.RButFluo.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RButTrans)
        Me.GroupBox1.Controls.Add(Me.RButFluo)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(147, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(131, 61)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Detection Mode"
        '
        'RButAngleCalc
        '
        Me.RButAngleCalc.AutoSize = True
        Me.RButAngleCalc.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButAngleCalc.Location = New System.Drawing.Point(17, 18)
        Me.RButAngleCalc.Name = "RButAngleCalc"
        Me.RButAngleCalc.Size = New System.Drawing.Size(101, 20)
        Me.RButAngleCalc.TabIndex = 12
        Me.RButAngleCalc.TabStop = True
        Me.RButAngleCalc.Text = "Angle (calc)"
        Me.RButAngleCalc.UseVisualStyleBackColor = True
        '
        'RButAngleObs
        '
        Me.RButAngleObs.AutoSize = True
        Me.RButAngleObs.Checked = True
        Me.RButAngleObs.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButAngleObs.Location = New System.Drawing.Point(17, 36)
        Me.RButAngleObs.Name = "RButAngleObs"
        Me.RButAngleObs.Size = New System.Drawing.Size(97, 20)
        Me.RButAngleObs.TabIndex = 13
        Me.RButAngleObs.TabStop = True
        Me.RButAngleObs.Text = "Angle (obs)"
        Me.RButAngleObs.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RButAngleObs)
        Me.GroupBox2.Controls.Add(Me.RButAngleCalc)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(284, 25)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(132, 60)
        Me.GroupBox2.TabIndex = 14
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Angle"
        '
        'GBFileConvert
        '
        Me.GBFileConvert.Controls.Add(Me.CBEdge)
        Me.GBFileConvert.Controls.Add(Me.GroupBox2)
        Me.GBFileConvert.Controls.Add(Me.Label2)
        Me.GBFileConvert.Controls.Add(Me.GroupBox1)
        Me.GBFileConvert.Controls.Add(Me.Label1)
        Me.GBFileConvert.Controls.Add(Me.CBAbsAtom)
        Me.GBFileConvert.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBFileConvert.Location = New System.Drawing.Point(6, 204)
        Me.GBFileConvert.Name = "GBFileConvert"
        Me.GBFileConvert.Size = New System.Drawing.Size(442, 92)
        Me.GBFileConvert.TabIndex = 15
        Me.GBFileConvert.TabStop = False
        Me.GBFileConvert.Text = "Convert a PF Data (""I0,I vs Angle"" to ""Mt vs Energy"")"
        '
        'LblEnergy
        '
        Me.LblEnergy.AutoSize = True
        Me.LblEnergy.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEnergy.Location = New System.Drawing.Point(197, 635)
        Me.LblEnergy.Name = "LblEnergy"
        Me.LblEnergy.Size = New System.Drawing.Size(81, 16)
        Me.LblEnergy.TabIndex = 16
        Me.LblEnergy.Text = "Energy / eV"
        '
        'LblHighE
        '
        Me.LblHighE.AutoSize = True
        Me.LblHighE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHighE.Location = New System.Drawing.Point(402, 618)
        Me.LblHighE.Name = "LblHighE"
        Me.LblHighE.Size = New System.Drawing.Size(45, 14)
        Me.LblHighE.TabIndex = 17
        Me.LblHighE.Text = "Energy"
        Me.LblHighE.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LblLowE
        '
        Me.LblLowE.AutoSize = True
        Me.LblLowE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLowE.Location = New System.Drawing.Point(19, 618)
        Me.LblLowE.Name = "LblLowE"
        Me.LblLowE.Size = New System.Drawing.Size(45, 14)
        Me.LblLowE.TabIndex = 18
        Me.LblLowE.Text = "Energy"
        Me.LblLowE.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LblHighMt
        '
        Me.LblHighMt.AutoSize = True
        Me.LblHighMt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHighMt.Location = New System.Drawing.Point(5, 303)
        Me.LblHighMt.Name = "LblHighMt"
        Me.LblHighMt.Size = New System.Drawing.Size(34, 14)
        Me.LblHighMt.TabIndex = 19
        Me.LblHighMt.Text = "00.00"
        '
        'LblLowMt
        '
        Me.LblLowMt.AutoSize = True
        Me.LblLowMt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLowMt.Location = New System.Drawing.Point(5, 602)
        Me.LblLowMt.Name = "LblLowMt"
        Me.LblLowMt.Size = New System.Drawing.Size(34, 14)
        Me.LblLowMt.TabIndex = 20
        Me.LblLowMt.Text = "00.00"
        '
        'LblAbs
        '
        Me.LblAbs.AutoSize = True
        Me.LblAbs.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAbs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblAbs.Location = New System.Drawing.Point(3, 454)
        Me.LblAbs.Name = "LblAbs"
        Me.LblAbs.Size = New System.Drawing.Size(31, 16)
        Me.LblAbs.TabIndex = 24
        Me.LblAbs.Text = "Abs"
        '
        'TBSmoothSt1
        '
        Me.TBSmoothSt1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSmoothSt1.Location = New System.Drawing.Point(8, 42)
        Me.TBSmoothSt1.Name = "TBSmoothSt1"
        Me.TBSmoothSt1.Size = New System.Drawing.Size(59, 22)
        Me.TBSmoothSt1.TabIndex = 25
        Me.TBSmoothSt1.Text = "00000.00"
        Me.TBSmoothSt1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 16)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Start [eV]"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBSmoothEd1
        '
        Me.TBSmoothEd1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSmoothEd1.Location = New System.Drawing.Point(80, 42)
        Me.TBSmoothEd1.Name = "TBSmoothEd1"
        Me.TBSmoothEd1.Size = New System.Drawing.Size(59, 22)
        Me.TBSmoothEd1.TabIndex = 27
        Me.TBSmoothEd1.Text = "00000.00"
        Me.TBSmoothEd1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(80, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 16)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "End [eV]"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RButAverage1
        '
        Me.RButAverage1.AutoSize = True
        Me.RButAverage1.Checked = True
        Me.RButAverage1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButAverage1.Location = New System.Drawing.Point(4, 15)
        Me.RButAverage1.Name = "RButAverage1"
        Me.RButAverage1.Size = New System.Drawing.Size(79, 20)
        Me.RButAverage1.TabIndex = 29
        Me.RButAverage1.TabStop = True
        Me.RButAverage1.Text = "Average"
        Me.RButAverage1.UseVisualStyleBackColor = True
        '
        'RButSG1
        '
        Me.RButSG1.AutoSize = True
        Me.RButSG1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButSG1.Location = New System.Drawing.Point(4, 35)
        Me.RButSG1.Name = "RButSG1"
        Me.RButSG1.Size = New System.Drawing.Size(128, 20)
        Me.RButSG1.TabIndex = 30
        Me.RButSG1.Text = "Savitzky - Golay"
        Me.RButSG1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RButNoSmooth1)
        Me.GroupBox3.Controls.Add(Me.RButSG1)
        Me.GroupBox3.Controls.Add(Me.RButAverage1)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(273, 9)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(134, 76)
        Me.GroupBox3.TabIndex = 31
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Method"
        '
        'RButNoSmooth1
        '
        Me.RButNoSmooth1.AutoSize = True
        Me.RButNoSmooth1.Location = New System.Drawing.Point(5, 55)
        Me.RButNoSmooth1.Name = "RButNoSmooth1"
        Me.RButNoSmooth1.Size = New System.Drawing.Size(120, 20)
        Me.RButNoSmooth1.TabIndex = 54
        Me.RButNoSmooth1.TabStop = True
        Me.RButNoSmooth1.Text = "Do not Smooth"
        Me.RButNoSmooth1.UseVisualStyleBackColor = True
        '
        'PicBGraph
        '
        Me.PicBGraph.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PicBGraph.Location = New System.Drawing.Point(38, 305)
        Me.PicBGraph.Name = "PicBGraph"
        Me.PicBGraph.Size = New System.Drawing.Size(389, 310)
        Me.PicBGraph.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicBGraph.TabIndex = 32
        Me.PicBGraph.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(154, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 16)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "Points"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(223, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 16)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "rep"
        '
        'GBsmoothBlock1
        '
        Me.GBsmoothBlock1.Controls.Add(Me.CBSmoothstep1)
        Me.GBsmoothBlock1.Controls.Add(Me.CBSmoothPoints1)
        Me.GBsmoothBlock1.Controls.Add(Me.Label7)
        Me.GBsmoothBlock1.Controls.Add(Me.Label6)
        Me.GBsmoothBlock1.Controls.Add(Me.GroupBox3)
        Me.GBsmoothBlock1.Controls.Add(Me.Label5)
        Me.GBsmoothBlock1.Controls.Add(Me.TBSmoothEd1)
        Me.GBsmoothBlock1.Controls.Add(Me.Label4)
        Me.GBsmoothBlock1.Controls.Add(Me.TBSmoothSt1)
        Me.GBsmoothBlock1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBsmoothBlock1.Location = New System.Drawing.Point(10, 44)
        Me.GBsmoothBlock1.Name = "GBsmoothBlock1"
        Me.GBsmoothBlock1.Size = New System.Drawing.Size(412, 91)
        Me.GBsmoothBlock1.TabIndex = 38
        Me.GBsmoothBlock1.TabStop = False
        Me.GBsmoothBlock1.Text = "Block 1"
        '
        'CBSmoothstep1
        '
        Me.CBSmoothstep1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBSmoothstep1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBSmoothstep1.FormattingEnabled = True
        Me.CBSmoothstep1.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.CBSmoothstep1.Location = New System.Drawing.Point(212, 41)
        Me.CBSmoothstep1.Margin = New System.Windows.Forms.Padding(0)
        Me.CBSmoothstep1.Name = "CBSmoothstep1"
        Me.CBSmoothstep1.Size = New System.Drawing.Size(53, 24)
        Me.CBSmoothstep1.TabIndex = 40
        '
        'CBSmoothPoints1
        '
        Me.CBSmoothPoints1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBSmoothPoints1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBSmoothPoints1.FormattingEnabled = True
        Me.CBSmoothPoints1.Items.AddRange(New Object() {"2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.CBSmoothPoints1.Location = New System.Drawing.Point(150, 41)
        Me.CBSmoothPoints1.Margin = New System.Windows.Forms.Padding(0)
        Me.CBSmoothPoints1.Name = "CBSmoothPoints1"
        Me.CBSmoothPoints1.Size = New System.Drawing.Size(53, 24)
        Me.CBSmoothPoints1.TabIndex = 39
        '
        'GBsmoothBlock2
        '
        Me.GBsmoothBlock2.Controls.Add(Me.Label8)
        Me.GBsmoothBlock2.Controls.Add(Me.CBSmoothstep2)
        Me.GBsmoothBlock2.Controls.Add(Me.CBSmoothPoints2)
        Me.GBsmoothBlock2.Controls.Add(Me.Label9)
        Me.GBsmoothBlock2.Controls.Add(Me.GroupBox6)
        Me.GBsmoothBlock2.Controls.Add(Me.Label10)
        Me.GBsmoothBlock2.Controls.Add(Me.TBSmoothEd2)
        Me.GBsmoothBlock2.Controls.Add(Me.Label11)
        Me.GBsmoothBlock2.Controls.Add(Me.TBSmoothSt2)
        Me.GBsmoothBlock2.Enabled = False
        Me.GBsmoothBlock2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBsmoothBlock2.Location = New System.Drawing.Point(10, 135)
        Me.GBsmoothBlock2.Name = "GBsmoothBlock2"
        Me.GBsmoothBlock2.Size = New System.Drawing.Size(412, 90)
        Me.GBsmoothBlock2.TabIndex = 39
        Me.GBsmoothBlock2.TabStop = False
        Me.GBsmoothBlock2.Text = "Block 2"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(223, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 16)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "rep"
        '
        'CBSmoothstep2
        '
        Me.CBSmoothstep2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBSmoothstep2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBSmoothstep2.FormattingEnabled = True
        Me.CBSmoothstep2.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.CBSmoothstep2.Location = New System.Drawing.Point(212, 48)
        Me.CBSmoothstep2.Margin = New System.Windows.Forms.Padding(0)
        Me.CBSmoothstep2.Name = "CBSmoothstep2"
        Me.CBSmoothstep2.Size = New System.Drawing.Size(53, 24)
        Me.CBSmoothstep2.TabIndex = 40
        '
        'CBSmoothPoints2
        '
        Me.CBSmoothPoints2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBSmoothPoints2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBSmoothPoints2.FormattingEnabled = True
        Me.CBSmoothPoints2.Items.AddRange(New Object() {"2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.CBSmoothPoints2.Location = New System.Drawing.Point(150, 48)
        Me.CBSmoothPoints2.Margin = New System.Windows.Forms.Padding(0)
        Me.CBSmoothPoints2.Name = "CBSmoothPoints2"
        Me.CBSmoothPoints2.Size = New System.Drawing.Size(53, 24)
        Me.CBSmoothPoints2.TabIndex = 39
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(154, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 16)
        Me.Label9.TabIndex = 34
        Me.Label9.Text = "Points"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.RButNoSmooth2)
        Me.GroupBox6.Controls.Add(Me.RButSG2)
        Me.GroupBox6.Controls.Add(Me.RButAverage2)
        Me.GroupBox6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(273, 9)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(134, 75)
        Me.GroupBox6.TabIndex = 31
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Method"
        '
        'RButNoSmooth2
        '
        Me.RButNoSmooth2.AutoSize = True
        Me.RButNoSmooth2.Location = New System.Drawing.Point(4, 54)
        Me.RButNoSmooth2.Name = "RButNoSmooth2"
        Me.RButNoSmooth2.Size = New System.Drawing.Size(120, 20)
        Me.RButNoSmooth2.TabIndex = 33
        Me.RButNoSmooth2.TabStop = True
        Me.RButNoSmooth2.Text = "Do not Smooth"
        Me.RButNoSmooth2.UseVisualStyleBackColor = True
        '
        'RButSG2
        '
        Me.RButSG2.AutoSize = True
        Me.RButSG2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButSG2.Location = New System.Drawing.Point(4, 35)
        Me.RButSG2.Name = "RButSG2"
        Me.RButSG2.Size = New System.Drawing.Size(128, 20)
        Me.RButSG2.TabIndex = 30
        Me.RButSG2.Text = "Savitzky - Golay"
        Me.RButSG2.UseVisualStyleBackColor = True
        '
        'RButAverage2
        '
        Me.RButAverage2.AutoSize = True
        Me.RButAverage2.Checked = True
        Me.RButAverage2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButAverage2.Location = New System.Drawing.Point(4, 15)
        Me.RButAverage2.Name = "RButAverage2"
        Me.RButAverage2.Size = New System.Drawing.Size(79, 20)
        Me.RButAverage2.TabIndex = 29
        Me.RButAverage2.TabStop = True
        Me.RButAverage2.Text = "Average"
        Me.RButAverage2.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(80, 30)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(61, 16)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "End [eV]"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBSmoothEd2
        '
        Me.TBSmoothEd2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSmoothEd2.Location = New System.Drawing.Point(80, 49)
        Me.TBSmoothEd2.Name = "TBSmoothEd2"
        Me.TBSmoothEd2.Size = New System.Drawing.Size(59, 22)
        Me.TBSmoothEd2.TabIndex = 27
        Me.TBSmoothEd2.Text = "00000.00"
        Me.TBSmoothEd2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 30)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 16)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Start [eV]"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBSmoothSt2
        '
        Me.TBSmoothSt2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSmoothSt2.Location = New System.Drawing.Point(8, 49)
        Me.TBSmoothSt2.Name = "TBSmoothSt2"
        Me.TBSmoothSt2.Size = New System.Drawing.Size(59, 22)
        Me.TBSmoothSt2.TabIndex = 25
        Me.TBSmoothSt2.Text = "00000.00"
        Me.TBSmoothSt2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GBsmoothBlock3
        '
        Me.GBsmoothBlock3.Controls.Add(Me.Label12)
        Me.GBsmoothBlock3.Controls.Add(Me.CBSmoothstep3)
        Me.GBsmoothBlock3.Controls.Add(Me.CBSmoothPoints3)
        Me.GBsmoothBlock3.Controls.Add(Me.Label13)
        Me.GBsmoothBlock3.Controls.Add(Me.GroupBox8)
        Me.GBsmoothBlock3.Controls.Add(Me.Label14)
        Me.GBsmoothBlock3.Controls.Add(Me.TBSmoothEd3)
        Me.GBsmoothBlock3.Controls.Add(Me.Label15)
        Me.GBsmoothBlock3.Controls.Add(Me.TBSmoothSt3)
        Me.GBsmoothBlock3.Enabled = False
        Me.GBsmoothBlock3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBsmoothBlock3.Location = New System.Drawing.Point(10, 225)
        Me.GBsmoothBlock3.Name = "GBsmoothBlock3"
        Me.GBsmoothBlock3.Size = New System.Drawing.Size(412, 92)
        Me.GBsmoothBlock3.TabIndex = 40
        Me.GBsmoothBlock3.TabStop = False
        Me.GBsmoothBlock3.Text = "Block 3"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(223, 29)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(29, 16)
        Me.Label12.TabIndex = 41
        Me.Label12.Text = "rep"
        '
        'CBSmoothstep3
        '
        Me.CBSmoothstep3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBSmoothstep3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBSmoothstep3.FormattingEnabled = True
        Me.CBSmoothstep3.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.CBSmoothstep3.Location = New System.Drawing.Point(212, 47)
        Me.CBSmoothstep3.Margin = New System.Windows.Forms.Padding(0)
        Me.CBSmoothstep3.Name = "CBSmoothstep3"
        Me.CBSmoothstep3.Size = New System.Drawing.Size(53, 24)
        Me.CBSmoothstep3.TabIndex = 40
        '
        'CBSmoothPoints3
        '
        Me.CBSmoothPoints3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBSmoothPoints3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBSmoothPoints3.FormattingEnabled = True
        Me.CBSmoothPoints3.Items.AddRange(New Object() {"2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.CBSmoothPoints3.Location = New System.Drawing.Point(150, 47)
        Me.CBSmoothPoints3.Margin = New System.Windows.Forms.Padding(0)
        Me.CBSmoothPoints3.Name = "CBSmoothPoints3"
        Me.CBSmoothPoints3.Size = New System.Drawing.Size(53, 24)
        Me.CBSmoothPoints3.TabIndex = 39
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(154, 29)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(47, 16)
        Me.Label13.TabIndex = 34
        Me.Label13.Text = "Points"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.RButNoSmooth3)
        Me.GroupBox8.Controls.Add(Me.RButSG3)
        Me.GroupBox8.Controls.Add(Me.RButAverage3)
        Me.GroupBox8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.Location = New System.Drawing.Point(273, 9)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(134, 77)
        Me.GroupBox8.TabIndex = 31
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Method"
        '
        'RButNoSmooth3
        '
        Me.RButNoSmooth3.AutoSize = True
        Me.RButNoSmooth3.Location = New System.Drawing.Point(4, 54)
        Me.RButNoSmooth3.Name = "RButNoSmooth3"
        Me.RButNoSmooth3.Size = New System.Drawing.Size(120, 20)
        Me.RButNoSmooth3.TabIndex = 32
        Me.RButNoSmooth3.TabStop = True
        Me.RButNoSmooth3.Text = "Do not Smooth"
        Me.RButNoSmooth3.UseVisualStyleBackColor = True
        '
        'RButSG3
        '
        Me.RButSG3.AutoSize = True
        Me.RButSG3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButSG3.Location = New System.Drawing.Point(4, 35)
        Me.RButSG3.Name = "RButSG3"
        Me.RButSG3.Size = New System.Drawing.Size(128, 20)
        Me.RButSG3.TabIndex = 30
        Me.RButSG3.Text = "Savitzky - Golay"
        Me.RButSG3.UseVisualStyleBackColor = True
        '
        'RButAverage3
        '
        Me.RButAverage3.AutoSize = True
        Me.RButAverage3.Checked = True
        Me.RButAverage3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButAverage3.Location = New System.Drawing.Point(4, 15)
        Me.RButAverage3.Name = "RButAverage3"
        Me.RButAverage3.Size = New System.Drawing.Size(79, 20)
        Me.RButAverage3.TabIndex = 29
        Me.RButAverage3.TabStop = True
        Me.RButAverage3.Text = "Average"
        Me.RButAverage3.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(80, 29)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(61, 16)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "End [eV]"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBSmoothEd3
        '
        Me.TBSmoothEd3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSmoothEd3.Location = New System.Drawing.Point(80, 48)
        Me.TBSmoothEd3.Name = "TBSmoothEd3"
        Me.TBSmoothEd3.Size = New System.Drawing.Size(59, 22)
        Me.TBSmoothEd3.TabIndex = 27
        Me.TBSmoothEd3.Text = "00000.00"
        Me.TBSmoothEd3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(6, 29)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(67, 16)
        Me.Label15.TabIndex = 26
        Me.Label15.Text = "Start [eV]"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBSmoothSt3
        '
        Me.TBSmoothSt3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSmoothSt3.Location = New System.Drawing.Point(8, 48)
        Me.TBSmoothSt3.Name = "TBSmoothSt3"
        Me.TBSmoothSt3.Size = New System.Drawing.Size(59, 22)
        Me.TBSmoothSt3.TabIndex = 25
        Me.TBSmoothSt3.Text = "00000.00"
        Me.TBSmoothSt3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GBsmoothBlock4
        '
        Me.GBsmoothBlock4.Controls.Add(Me.Label16)
        Me.GBsmoothBlock4.Controls.Add(Me.CBSmoothstep4)
        Me.GBsmoothBlock4.Controls.Add(Me.CBSmoothPoints4)
        Me.GBsmoothBlock4.Controls.Add(Me.Label17)
        Me.GBsmoothBlock4.Controls.Add(Me.GroupBox10)
        Me.GBsmoothBlock4.Controls.Add(Me.Label18)
        Me.GBsmoothBlock4.Controls.Add(Me.TBSmoothEd4)
        Me.GBsmoothBlock4.Controls.Add(Me.Label19)
        Me.GBsmoothBlock4.Controls.Add(Me.TBSmoothSt4)
        Me.GBsmoothBlock4.Enabled = False
        Me.GBsmoothBlock4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBsmoothBlock4.Location = New System.Drawing.Point(10, 317)
        Me.GBsmoothBlock4.Name = "GBsmoothBlock4"
        Me.GBsmoothBlock4.Size = New System.Drawing.Size(412, 91)
        Me.GBsmoothBlock4.TabIndex = 41
        Me.GBsmoothBlock4.TabStop = False
        Me.GBsmoothBlock4.Text = "Block 4"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(223, 26)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(29, 16)
        Me.Label16.TabIndex = 41
        Me.Label16.Text = "rep"
        '
        'CBSmoothstep4
        '
        Me.CBSmoothstep4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBSmoothstep4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBSmoothstep4.FormattingEnabled = True
        Me.CBSmoothstep4.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.CBSmoothstep4.Location = New System.Drawing.Point(212, 44)
        Me.CBSmoothstep4.Margin = New System.Windows.Forms.Padding(0)
        Me.CBSmoothstep4.Name = "CBSmoothstep4"
        Me.CBSmoothstep4.Size = New System.Drawing.Size(53, 24)
        Me.CBSmoothstep4.TabIndex = 40
        '
        'CBSmoothPoints4
        '
        Me.CBSmoothPoints4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBSmoothPoints4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBSmoothPoints4.FormattingEnabled = True
        Me.CBSmoothPoints4.Items.AddRange(New Object() {"2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.CBSmoothPoints4.Location = New System.Drawing.Point(150, 44)
        Me.CBSmoothPoints4.Margin = New System.Windows.Forms.Padding(0)
        Me.CBSmoothPoints4.Name = "CBSmoothPoints4"
        Me.CBSmoothPoints4.Size = New System.Drawing.Size(53, 24)
        Me.CBSmoothPoints4.TabIndex = 39
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(154, 26)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(47, 16)
        Me.Label17.TabIndex = 34
        Me.Label17.Text = "Points"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.RButNoSmooth4)
        Me.GroupBox10.Controls.Add(Me.RButSG4)
        Me.GroupBox10.Controls.Add(Me.RButAverage4)
        Me.GroupBox10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox10.Location = New System.Drawing.Point(273, 9)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(134, 77)
        Me.GroupBox10.TabIndex = 31
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Method"
        '
        'RButNoSmooth4
        '
        Me.RButNoSmooth4.AutoSize = True
        Me.RButNoSmooth4.Location = New System.Drawing.Point(4, 54)
        Me.RButNoSmooth4.Name = "RButNoSmooth4"
        Me.RButNoSmooth4.Size = New System.Drawing.Size(120, 20)
        Me.RButNoSmooth4.TabIndex = 31
        Me.RButNoSmooth4.TabStop = True
        Me.RButNoSmooth4.Text = "Do not Smooth"
        Me.RButNoSmooth4.UseVisualStyleBackColor = True
        '
        'RButSG4
        '
        Me.RButSG4.AutoSize = True
        Me.RButSG4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButSG4.Location = New System.Drawing.Point(4, 35)
        Me.RButSG4.Name = "RButSG4"
        Me.RButSG4.Size = New System.Drawing.Size(128, 20)
        Me.RButSG4.TabIndex = 30
        Me.RButSG4.Text = "Savitzky - Golay"
        Me.RButSG4.UseVisualStyleBackColor = True
        '
        'RButAverage4
        '
        Me.RButAverage4.AutoSize = True
        Me.RButAverage4.Checked = True
        Me.RButAverage4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButAverage4.Location = New System.Drawing.Point(4, 15)
        Me.RButAverage4.Name = "RButAverage4"
        Me.RButAverage4.Size = New System.Drawing.Size(79, 20)
        Me.RButAverage4.TabIndex = 29
        Me.RButAverage4.TabStop = True
        Me.RButAverage4.Text = "Average"
        Me.RButAverage4.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(80, 26)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(61, 16)
        Me.Label18.TabIndex = 28
        Me.Label18.Text = "End [eV]"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBSmoothEd4
        '
        Me.TBSmoothEd4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSmoothEd4.Location = New System.Drawing.Point(80, 45)
        Me.TBSmoothEd4.Name = "TBSmoothEd4"
        Me.TBSmoothEd4.Size = New System.Drawing.Size(59, 22)
        Me.TBSmoothEd4.TabIndex = 27
        Me.TBSmoothEd4.Text = "00000.00"
        Me.TBSmoothEd4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(6, 26)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(67, 16)
        Me.Label19.TabIndex = 26
        Me.Label19.Text = "Start [eV]"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBSmoothSt4
        '
        Me.TBSmoothSt4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSmoothSt4.Location = New System.Drawing.Point(8, 45)
        Me.TBSmoothSt4.Name = "TBSmoothSt4"
        Me.TBSmoothSt4.Size = New System.Drawing.Size(59, 22)
        Me.TBSmoothSt4.TabIndex = 25
        Me.TBSmoothSt4.Text = "00000.00"
        Me.TBSmoothSt4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GBDataSmoothing
        '
        Me.GBDataSmoothing.Controls.Add(Me.ButSaveSmData)
        Me.GBDataSmoothing.Controls.Add(Me.ButReadSmData)
        Me.GBDataSmoothing.Controls.Add(Me.ButSmoothing)
        Me.GBDataSmoothing.Controls.Add(Me.CBSmoothBlock)
        Me.GBDataSmoothing.Controls.Add(Me.Label20)
        Me.GBDataSmoothing.Controls.Add(Me.GBsmoothBlock4)
        Me.GBDataSmoothing.Controls.Add(Me.GBsmoothBlock3)
        Me.GBDataSmoothing.Controls.Add(Me.GBsmoothBlock2)
        Me.GBDataSmoothing.Controls.Add(Me.GBsmoothBlock1)
        Me.GBDataSmoothing.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBDataSmoothing.Location = New System.Drawing.Point(454, 110)
        Me.GBDataSmoothing.Name = "GBDataSmoothing"
        Me.GBDataSmoothing.Size = New System.Drawing.Size(429, 417)
        Me.GBDataSmoothing.TabIndex = 42
        Me.GBDataSmoothing.TabStop = False
        Me.GBDataSmoothing.Text = "Data Smoothing"
        '
        'ButSaveSmData
        '
        Me.ButSaveSmData.Location = New System.Drawing.Point(375, 20)
        Me.ButSaveSmData.Name = "ButSaveSmData"
        Me.ButSaveSmData.Size = New System.Drawing.Size(50, 26)
        Me.ButSaveSmData.TabIndex = 46
        Me.ButSaveSmData.Text = "Save"
        Me.ButSaveSmData.UseVisualStyleBackColor = True
        '
        'ButReadSmData
        '
        Me.ButReadSmData.Location = New System.Drawing.Point(321, 20)
        Me.ButReadSmData.Name = "ButReadSmData"
        Me.ButReadSmData.Size = New System.Drawing.Size(50, 26)
        Me.ButReadSmData.TabIndex = 45
        Me.ButReadSmData.Text = "Read"
        Me.ButReadSmData.UseVisualStyleBackColor = True
        '
        'ButSmoothing
        '
        Me.ButSmoothing.ForeColor = System.Drawing.Color.Red
        Me.ButSmoothing.Location = New System.Drawing.Point(206, 20)
        Me.ButSmoothing.Name = "ButSmoothing"
        Me.ButSmoothing.Size = New System.Drawing.Size(88, 27)
        Me.ButSmoothing.TabIndex = 44
        Me.ButSmoothing.Text = "Smoothing"
        Me.ButSmoothing.UseVisualStyleBackColor = True
        '
        'CBSmoothBlock
        '
        Me.CBSmoothBlock.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3", "4"})
        Me.CBSmoothBlock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBSmoothBlock.FormattingEnabled = True
        Me.CBSmoothBlock.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.CBSmoothBlock.Location = New System.Drawing.Point(140, 22)
        Me.CBSmoothBlock.Name = "CBSmoothBlock"
        Me.CBSmoothBlock.Size = New System.Drawing.Size(51, 24)
        Me.CBSmoothBlock.TabIndex = 43
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(7, 25)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(127, 16)
        Me.Label20.TabIndex = 42
        Me.Label20.Text = "Number of Blocks :"
        '
        'CBDataConvert
        '
        Me.CBDataConvert.AutoCheck = False
        Me.CBDataConvert.AutoSize = True
        Me.CBDataConvert.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBDataConvert.Location = New System.Drawing.Point(9, 84)
        Me.CBDataConvert.Name = "CBDataConvert"
        Me.CBDataConvert.Size = New System.Drawing.Size(133, 23)
        Me.CBDataConvert.TabIndex = 43
        Me.CBDataConvert.Text = "Convert a File"
        Me.CBDataConvert.UseVisualStyleBackColor = True
        '
        'CBDataSmoothing
        '
        Me.CBDataSmoothing.AutoSize = True
        Me.CBDataSmoothing.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBDataSmoothing.Location = New System.Drawing.Point(153, 84)
        Me.CBDataSmoothing.Name = "CBDataSmoothing"
        Me.CBDataSmoothing.Size = New System.Drawing.Size(151, 23)
        Me.CBDataSmoothing.TabIndex = 44
        Me.CBDataSmoothing.Text = "Data Smoothing"
        Me.CBDataSmoothing.UseVisualStyleBackColor = True
        '
        'CBInterpolation
        '
        Me.CBInterpolation.AutoSize = True
        Me.CBInterpolation.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBInterpolation.Location = New System.Drawing.Point(310, 84)
        Me.CBInterpolation.Name = "CBInterpolation"
        Me.CBInterpolation.Size = New System.Drawing.Size(183, 23)
        Me.CBInterpolation.TabIndex = 45
        Me.CBInterpolation.Text = "Energy Interpolation"
        Me.CBInterpolation.UseVisualStyleBackColor = True
        '
        'LblFileName
        '
        Me.LblFileName.AutoEllipsis = True
        Me.LblFileName.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.LblFileName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblFileName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblFileName.Location = New System.Drawing.Point(87, 62)
        Me.LblFileName.Name = "LblFileName"
        Me.LblFileName.Size = New System.Drawing.Size(794, 20)
        Me.LblFileName.TabIndex = 47
        Me.LblFileName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(6, 65)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(81, 16)
        Me.Label21.TabIndex = 48
        Me.Label21.Text = "File Name :"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(25, 25)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenOToolStripButton, Me.ConvertedFileSaveSToolStripButton, Me.SmoothFileSaveStripButton1, Me.InterpolatedFileSaveStripButton1, Me.toolStripSeparator6, Me.HelpToolStripButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(889, 32)
        Me.ToolStrip1.TabIndex = 49
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'OpenOToolStripButton
        '
        Me.OpenOToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenOToolStripButton.Image = CType(resources.GetObject("OpenOToolStripButton.Image"), System.Drawing.Image)
        Me.OpenOToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenOToolStripButton.Name = "OpenOToolStripButton"
        Me.OpenOToolStripButton.Size = New System.Drawing.Size(29, 29)
        Me.OpenOToolStripButton.Text = "Open a File(&O)"
        '
        'ConvertedFileSaveSToolStripButton
        '
        Me.ConvertedFileSaveSToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ConvertedFileSaveSToolStripButton.Image = CType(resources.GetObject("ConvertedFileSaveSToolStripButton.Image"), System.Drawing.Image)
        Me.ConvertedFileSaveSToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ConvertedFileSaveSToolStripButton.Name = "ConvertedFileSaveSToolStripButton"
        Me.ConvertedFileSaveSToolStripButton.Size = New System.Drawing.Size(29, 29)
        Me.ConvertedFileSaveSToolStripButton.Text = "Save Converted Data(&S)"
        '
        'SmoothFileSaveStripButton1
        '
        Me.SmoothFileSaveStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SmoothFileSaveStripButton1.Image = CType(resources.GetObject("SmoothFileSaveStripButton1.Image"), System.Drawing.Image)
        Me.SmoothFileSaveStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SmoothFileSaveStripButton1.Name = "SmoothFileSaveStripButton1"
        Me.SmoothFileSaveStripButton1.Size = New System.Drawing.Size(29, 29)
        Me.SmoothFileSaveStripButton1.Text = "Save Smoothed Data"
        '
        'InterpolatedFileSaveStripButton1
        '
        Me.InterpolatedFileSaveStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.InterpolatedFileSaveStripButton1.Image = CType(resources.GetObject("InterpolatedFileSaveStripButton1.Image"), System.Drawing.Image)
        Me.InterpolatedFileSaveStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.InterpolatedFileSaveStripButton1.Name = "InterpolatedFileSaveStripButton1"
        Me.InterpolatedFileSaveStripButton1.Size = New System.Drawing.Size(29, 29)
        Me.InterpolatedFileSaveStripButton1.Text = "ToolStripButton1"
        '
        'toolStripSeparator6
        '
        Me.toolStripSeparator6.Name = "toolStripSeparator6"
        Me.toolStripSeparator6.Size = New System.Drawing.Size(6, 32)
        '
        'HelpToolStripButton1
        '
        Me.HelpToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton1.Enabled = False
        Me.HelpToolStripButton1.Image = CType(resources.GetObject("HelpToolStripButton1.Image"), System.Drawing.Image)
        Me.HelpToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton1.Name = "HelpToolStripButton1"
        Me.HelpToolStripButton1.Size = New System.Drawing.Size(29, 29)
        Me.HelpToolStripButton1.Text = "Help"
        '
        'LblGridE1
        '
        Me.LblGridE1.AutoSize = True
        Me.LblGridE1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblGridE1.Location = New System.Drawing.Point(119, 620)
        Me.LblGridE1.Name = "LblGridE1"
        Me.LblGridE1.Size = New System.Drawing.Size(45, 14)
        Me.LblGridE1.TabIndex = 50
        Me.LblGridE1.Text = "Energy"
        Me.LblGridE1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LblGridE2
        '
        Me.LblGridE2.AutoSize = True
        Me.LblGridE2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblGridE2.Location = New System.Drawing.Point(219, 620)
        Me.LblGridE2.Name = "LblGridE2"
        Me.LblGridE2.Size = New System.Drawing.Size(45, 14)
        Me.LblGridE2.TabIndex = 51
        Me.LblGridE2.Text = "Energy"
        Me.LblGridE2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LblGridE3
        '
        Me.LblGridE3.AutoSize = True
        Me.LblGridE3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblGridE3.Location = New System.Drawing.Point(316, 620)
        Me.LblGridE3.Name = "LblGridE3"
        Me.LblGridE3.Size = New System.Drawing.Size(45, 14)
        Me.LblGridE3.TabIndex = 52
        Me.LblGridE3.Text = "Energy"
        Me.LblGridE3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GBInterpolation
        '
        Me.GBInterpolation.Controls.Add(Me.LblIntDataIs)
        Me.GBInterpolation.Controls.Add(Me.ButInterpolation)
        Me.GBInterpolation.Controls.Add(Me.LblIntSourceData)
        Me.GBInterpolation.Controls.Add(Me.Label3)
        Me.GBInterpolation.Controls.Add(Me.LblIntEFilename)
        Me.GBInterpolation.Controls.Add(Me.TBIntmemo)
        Me.GBInterpolation.Controls.Add(Me.ButMakeIntFile)
        Me.GBInterpolation.Controls.Add(Me.ButReadIntFile)
        Me.GBInterpolation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBInterpolation.Location = New System.Drawing.Point(455, 535)
        Me.GBInterpolation.Name = "GBInterpolation"
        Me.GBInterpolation.Size = New System.Drawing.Size(428, 114)
        Me.GBInterpolation.TabIndex = 53
        Me.GBInterpolation.TabStop = False
        Me.GBInterpolation.Text = "Energy Interpolation"
        '
        'LblIntDataIs
        '
        Me.LblIntDataIs.AutoSize = True
        Me.LblIntDataIs.Location = New System.Drawing.Point(277, 41)
        Me.LblIntDataIs.Name = "LblIntDataIs"
        Me.LblIntDataIs.Size = New System.Drawing.Size(148, 16)
        Me.LblIntDataIs.TabIndex = 8
        Me.LblIntDataIs.Text = "Interpolated Data is...."
        '
        'ButInterpolation
        '
        Me.ButInterpolation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButInterpolation.Location = New System.Drawing.Point(306, 81)
        Me.ButInterpolation.Name = "ButInterpolation"
        Me.ButInterpolation.Size = New System.Drawing.Size(94, 23)
        Me.ButInterpolation.TabIndex = 2
        Me.ButInterpolation.Text = "Interpolate"
        Me.ButInterpolation.UseVisualStyleBackColor = True
        '
        'LblIntSourceData
        '
        Me.LblIntSourceData.ForeColor = System.Drawing.Color.Red
        Me.LblIntSourceData.Location = New System.Drawing.Point(300, 54)
        Me.LblIntSourceData.Name = "LblIntSourceData"
        Me.LblIntSourceData.Size = New System.Drawing.Size(113, 29)
        Me.LblIntSourceData.TabIndex = 7
        Me.LblIntSourceData.Text = "Smoothed Data"
        Me.LblIntSourceData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Energy File:"
        '
        'LblIntEFilename
        '
        Me.LblIntEFilename.AutoEllipsis = True
        Me.LblIntEFilename.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblIntEFilename.Location = New System.Drawing.Point(87, 17)
        Me.LblIntEFilename.Name = "LblIntEFilename"
        Me.LblIntEFilename.Size = New System.Drawing.Size(336, 17)
        Me.LblIntEFilename.TabIndex = 4
        '
        'TBIntmemo
        '
        Me.TBIntmemo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBIntmemo.Location = New System.Drawing.Point(87, 37)
        Me.TBIntmemo.Multiline = True
        Me.TBIntmemo.Name = "TBIntmemo"
        Me.TBIntmemo.ReadOnly = True
        Me.TBIntmemo.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TBIntmemo.Size = New System.Drawing.Size(188, 72)
        Me.TBIntmemo.TabIndex = 3
        '
        'ButMakeIntFile
        '
        Me.ButMakeIntFile.Location = New System.Drawing.Point(18, 81)
        Me.ButMakeIntFile.Name = "ButMakeIntFile"
        Me.ButMakeIntFile.Size = New System.Drawing.Size(54, 25)
        Me.ButMakeIntFile.TabIndex = 1
        Me.ButMakeIntFile.Text = "Set"
        Me.ButMakeIntFile.UseVisualStyleBackColor = True
        '
        'ButReadIntFile
        '
        Me.ButReadIntFile.Location = New System.Drawing.Point(18, 49)
        Me.ButReadIntFile.Name = "ButReadIntFile"
        Me.ButReadIntFile.Size = New System.Drawing.Size(54, 26)
        Me.ButReadIntFile.TabIndex = 0
        Me.ButReadIntFile.Text = "Read"
        Me.ButReadIntFile.UseVisualStyleBackColor = True
        '
        'GBSaveFileFormat
        '
        Me.GBSaveFileFormat.Controls.Add(Me.RButSelectMtFile)
        Me.GBSaveFileFormat.Controls.Add(Me.RButSelectRexFormat)
        Me.GBSaveFileFormat.Controls.Add(Me.RButSelectPFFormat)
        Me.GBSaveFileFormat.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBSaveFileFormat.Location = New System.Drawing.Point(6, 110)
        Me.GBSaveFileFormat.Name = "GBSaveFileFormat"
        Me.GBSaveFileFormat.Size = New System.Drawing.Size(440, 88)
        Me.GBSaveFileFormat.TabIndex = 54
        Me.GBSaveFileFormat.TabStop = False
        Me.GBSaveFileFormat.Text = "Output File Format"
        '
        'RButSelectMtFile
        '
        Me.RButSelectMtFile.AutoSize = True
        Me.RButSelectMtFile.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButSelectMtFile.Location = New System.Drawing.Point(12, 17)
        Me.RButSelectMtFile.Name = "RButSelectMtFile"
        Me.RButSelectMtFile.Size = New System.Drawing.Size(315, 22)
        Me.RButSelectMtFile.TabIndex = 2
        Me.RButSelectMtFile.TabStop = True
        Me.RButSelectMtFile.Text = "Absorbance ( *.mt ) ----- "" Mt  vs  Energy """
        Me.RButSelectMtFile.UseVisualStyleBackColor = True
        '
        'RButSelectRexFormat
        '
        Me.RButSelectRexFormat.AutoSize = True
        Me.RButSelectRexFormat.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButSelectRexFormat.Location = New System.Drawing.Point(12, 38)
        Me.RButSelectRexFormat.Name = "RButSelectRexFormat"
        Me.RButSelectRexFormat.Size = New System.Drawing.Size(425, 22)
        Me.RButSelectRexFormat.TabIndex = 1
        Me.RButSelectRexFormat.TabStop = True
        Me.RButSelectRexFormat.Text = "Rex Format  ( *.ex3 ) --- "" Mt  vs  Energy "" ( with Header ) "
        Me.RButSelectRexFormat.UseVisualStyleBackColor = True
        '
        'RButSelectPFFormat
        '
        Me.RButSelectPFFormat.AutoSize = True
        Me.RButSelectPFFormat.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButSelectPFFormat.Location = New System.Drawing.Point(12, 60)
        Me.RButSelectPFFormat.Name = "RButSelectPFFormat"
        Me.RButSelectPFFormat.Size = New System.Drawing.Size(423, 22)
        Me.RButSelectPFFormat.TabIndex = 0
        Me.RButSelectPFFormat.TabStop = True
        Me.RButSelectPFFormat.Text = "PF Format    ( *.qd ) ----- "" I0, I  vs  Angle ""  ( with Header )"
        Me.RButSelectPFFormat.UseVisualStyleBackColor = True
        '
        'LblI0
        '
        Me.LblI0.AutoSize = True
        Me.LblI0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblI0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblI0.Location = New System.Drawing.Point(430, 454)
        Me.LblI0.Name = "LblI0"
        Me.LblI0.Size = New System.Drawing.Size(19, 16)
        Me.LblI0.TabIndex = 55
        Me.LblI0.Text = "I0"
        '
        'LblLowI0
        '
        Me.LblLowI0.AutoSize = True
        Me.LblLowI0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLowI0.Location = New System.Drawing.Point(430, 602)
        Me.LblLowI0.Name = "LblLowI0"
        Me.LblLowI0.Size = New System.Drawing.Size(13, 14)
        Me.LblLowI0.TabIndex = 56
        Me.LblLowI0.Text = "0"
        '
        'LblHighI0
        '
        Me.LblHighI0.AutoSize = True
        Me.LblHighI0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHighI0.Location = New System.Drawing.Point(428, 303)
        Me.LblHighI0.Name = "LblHighI0"
        Me.LblHighI0.Size = New System.Drawing.Size(28, 14)
        Me.LblHighI0.TabIndex = 57
        Me.LblHighI0.Text = "00.0"
        '
        'QConMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(889, 659)
        Me.Controls.Add(Me.LblHighI0)
        Me.Controls.Add(Me.LblLowI0)
        Me.Controls.Add(Me.LblI0)
        Me.Controls.Add(Me.GBSaveFileFormat)
        Me.Controls.Add(Me.GBInterpolation)
        Me.Controls.Add(Me.LblGridE3)
        Me.Controls.Add(Me.LblGridE2)
        Me.Controls.Add(Me.LblGridE1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.LblFileName)
        Me.Controls.Add(Me.CBInterpolation)
        Me.Controls.Add(Me.CBDataSmoothing)
        Me.Controls.Add(Me.CBDataConvert)
        Me.Controls.Add(Me.GBDataSmoothing)
        Me.Controls.Add(Me.PicBGraph)
        Me.Controls.Add(Me.LblAbs)
        Me.Controls.Add(Me.LblLowMt)
        Me.Controls.Add(Me.LblHighMt)
        Me.Controls.Add(Me.LblLowE)
        Me.Controls.Add(Me.LblHighE)
        Me.Controls.Add(Me.LblEnergy)
        Me.Controls.Add(Me.GBFileConvert)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "QConMain"
        Me.Text = "QXAFS File Converter"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GBFileConvert.ResumeLayout(False)
        Me.GBFileConvert.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PicBGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GBsmoothBlock1.ResumeLayout(False)
        Me.GBsmoothBlock1.PerformLayout()
        Me.GBsmoothBlock2.ResumeLayout(False)
        Me.GBsmoothBlock2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GBsmoothBlock3.ResumeLayout(False)
        Me.GBsmoothBlock3.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GBsmoothBlock4.ResumeLayout(False)
        Me.GBsmoothBlock4.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GBDataSmoothing.ResumeLayout(False)
        Me.GBDataSmoothing.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GBInterpolation.ResumeLayout(False)
        Me.GBInterpolation.PerformLayout()
        Me.GBSaveFileFormat.ResumeLayout(False)
        Me.GBSaveFileFormat.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

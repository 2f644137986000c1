<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MFConv
    Inherits System.Windows.Forms.Form

    'Form は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.OptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EtoAConstanteVSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CBEtoAConstant = New System.Windows.Forms.ToolStripComboBox
        Me.GBFileConvert = New System.Windows.Forms.GroupBox
        Me.CBEdge = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RButAngleObs = New System.Windows.Forms.RadioButton
        Me.RButAngleCalc = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RButTrans = New System.Windows.Forms.RadioButton
        Me.RButFluo = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.CBAbsAtom = New System.Windows.Forms.ComboBox
        Me.ButAddFiles = New System.Windows.Forms.Button
        Me.ButSelectFiles = New System.Windows.Forms.Button
        Me.TbFileNames = New System.Windows.Forms.TextBox
        Me.TbSaveFileNames = New System.Windows.Forms.TextBox
        Me.ButFileConvert = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.CBoverwrite = New System.Windows.Forms.CheckBox
        Me.ProgBar = New System.Windows.Forms.ProgressBar
        Me.LblConverting = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ButSaveFolder = New System.Windows.Forms.Button
        Me.TbSaveFolder = New System.Windows.Forms.TextBox
        Me.CBSaveSameFolder = New System.Windows.Forms.CheckBox
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.GBSaveFileFormat = New System.Windows.Forms.GroupBox
        Me.RButSelectMtFile = New System.Windows.Forms.RadioButton
        Me.RButSelectRexFormat = New System.Windows.Forms.RadioButton
        Me.MenuStrip1.SuspendLayout()
        Me.GBFileConvert.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GBSaveFileFormat.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(834, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'OptionToolStripMenuItem
        '
        Me.OptionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EtoAConstanteVSToolStripMenuItem})
        Me.OptionToolStripMenuItem.Name = "OptionToolStripMenuItem"
        Me.OptionToolStripMenuItem.Size = New System.Drawing.Size(50, 20)
        Me.OptionToolStripMenuItem.Text = "Option"
        '
        'EtoAConstanteVSToolStripMenuItem
        '
        Me.EtoAConstanteVSToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CBEtoAConstant})
        Me.EtoAConstanteVSToolStripMenuItem.Name = "EtoAConstanteVSToolStripMenuItem"
        Me.EtoAConstanteVSToolStripMenuItem.Size = New System.Drawing.Size(177, 22)
        Me.EtoAConstanteVSToolStripMenuItem.Text = "EtoAConstant [eV s]"
        '
        'CBEtoAConstant
        '
        Me.CBEtoAConstant.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBEtoAConstant.Items.AddRange(New Object() {"12398.52", "12398.1(Rex)"})
        Me.CBEtoAConstant.Name = "CBEtoAConstant"
        Me.CBEtoAConstant.Size = New System.Drawing.Size(80, 20)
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
        Me.GBFileConvert.Location = New System.Drawing.Point(12, 96)
        Me.GBFileConvert.Name = "GBFileConvert"
        Me.GBFileConvert.Size = New System.Drawing.Size(440, 80)
        Me.GBFileConvert.TabIndex = 16
        Me.GBFileConvert.TabStop = False
        Me.GBFileConvert.Text = "Convert a PF Data to an ex3 file (""I0,I vs Angle"" to ""Mt vs Energy"")"
        '
        'CBEdge
        '
        Me.CBEdge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBEdge.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBEdge.FormattingEnabled = True
        Me.CBEdge.Items.AddRange(New Object() {"K", "L3", "L2", "L1"})
        Me.CBEdge.Location = New System.Drawing.Point(81, 51)
        Me.CBEdge.Name = "CBEdge"
        Me.CBEdge.Size = New System.Drawing.Size(46, 24)
        Me.CBEdge.TabIndex = 7
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RButAngleObs)
        Me.GroupBox2.Controls.Add(Me.RButAngleCalc)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(284, 15)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(132, 60)
        Me.GroupBox2.TabIndex = 14
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Angle"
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
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(37, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Edge:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RButTrans)
        Me.GroupBox1.Controls.Add(Me.RButFluo)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(147, 15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(131, 61)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Detection Mode"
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Abs Atom:"
        '
        'CBAbsAtom
        '
        Me.CBAbsAtom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBAbsAtom.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBAbsAtom.FormattingEnabled = True
        Me.CBAbsAtom.Items.AddRange(New Object() {"Li", "Be", "B", "C", "N", "O", "F", "Ne", "Na", "Mg", "Al", "Si", "P", "S", "Cl", "Ar", "K", _
                    "Ca", "Sc", "Ti", "V", "Cr", "Mn", "Fe", "Co", "Ni", "Cu", "Zn", "Ga", _
                    "Ge", "As", "Se", "Br", "Kr", "Rb", "Sr", "Y", "Zr", "Nb", "Mo", "Tc", _
                    "Ru", "Rh", "Pd", "Ag", "Cd", "In", "Sn", "Sb", "Te", "I", "Xe", "Cs", _
                    "Ba", "Hf", "Ta", "W", "Re", "Os", "Ir", "Pt", "Au", "Hg", "Tl", "Pb", _
                    "Bi", "Po", "At", "Rn", "Fr", "Ra", "La", "Ce", "Pr", "Nd", "Pm", "Sm", _
                    "Eu", "Gd", "Tb", "Dy", "Ho", "Er", "Tm", "Yb", "Lu", "Ac", "Th", "Pa", _
                    "U", "Np", "Pu", "Am", "Cm", "Bk", "Cf", "Es", "Fm", "Md", "No", "Lr", _
                    "Rf", "Db", "Sg", "Bh", "Hs", "Mt", "Ds", "Rg", "Uub", "Uut", "Uuq", "Uup", _
                    "Uuh", "Uus", "Uuo"})
        Me.CBAbsAtom.Location = New System.Drawing.Point(81, 22)
        Me.CBAbsAtom.Name = "CBAbsAtom"
        Me.CBAbsAtom.Size = New System.Drawing.Size(46, 24)
        Me.CBAbsAtom.TabIndex = 4
        '
        'ButAddFiles
        '
        Me.ButAddFiles.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButAddFiles.Location = New System.Drawing.Point(111, 182)
        Me.ButAddFiles.Name = "ButAddFiles"
        Me.ButAddFiles.Size = New System.Drawing.Size(93, 23)
        Me.ButAddFiles.TabIndex = 18
        Me.ButAddFiles.Text = "Add Files"
        Me.ButAddFiles.UseVisualStyleBackColor = True
        '
        'ButSelectFiles
        '
        Me.ButSelectFiles.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButSelectFiles.Location = New System.Drawing.Point(12, 182)
        Me.ButSelectFiles.Name = "ButSelectFiles"
        Me.ButSelectFiles.Size = New System.Drawing.Size(93, 23)
        Me.ButSelectFiles.TabIndex = 17
        Me.ButSelectFiles.Text = "Select Files"
        Me.ButSelectFiles.UseVisualStyleBackColor = True
        '
        'TbFileNames
        '
        Me.TbFileNames.Location = New System.Drawing.Point(12, 208)
        Me.TbFileNames.Multiline = True
        Me.TbFileNames.Name = "TbFileNames"
        Me.TbFileNames.ReadOnly = True
        Me.TbFileNames.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TbFileNames.Size = New System.Drawing.Size(403, 405)
        Me.TbFileNames.TabIndex = 19
        Me.TbFileNames.WordWrap = False
        '
        'TbSaveFileNames
        '
        Me.TbSaveFileNames.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.TbSaveFileNames.Location = New System.Drawing.Point(421, 208)
        Me.TbSaveFileNames.Multiline = True
        Me.TbSaveFileNames.Name = "TbSaveFileNames"
        Me.TbSaveFileNames.ReadOnly = True
        Me.TbSaveFileNames.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TbSaveFileNames.Size = New System.Drawing.Size(403, 405)
        Me.TbSaveFileNames.TabIndex = 20
        Me.TbSaveFileNames.WordWrap = False
        '
        'ButFileConvert
        '
        Me.ButFileConvert.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButFileConvert.Location = New System.Drawing.Point(527, 182)
        Me.ButFileConvert.Name = "ButFileConvert"
        Me.ButFileConvert.Size = New System.Drawing.Size(104, 23)
        Me.ButFileConvert.TabIndex = 21
        Me.ButFileConvert.Text = "Start Convert"
        Me.ButFileConvert.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(210, 184)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 18)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "(max. 1000 files)"
        '
        'CBoverwrite
        '
        Me.CBoverwrite.AutoSize = True
        Me.CBoverwrite.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBoverwrite.Location = New System.Drawing.Point(421, 184)
        Me.CBoverwrite.Name = "CBoverwrite"
        Me.CBoverwrite.Size = New System.Drawing.Size(100, 22)
        Me.CBoverwrite.TabIndex = 23
        Me.CBoverwrite.Text = "OverWrite"
        Me.CBoverwrite.UseVisualStyleBackColor = True
        '
        'ProgBar
        '
        Me.ProgBar.Location = New System.Drawing.Point(462, 134)
        Me.ProgBar.Name = "ProgBar"
        Me.ProgBar.Size = New System.Drawing.Size(362, 15)
        Me.ProgBar.TabIndex = 24
        '
        'LblConverting
        '
        Me.LblConverting.AutoSize = True
        Me.LblConverting.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblConverting.Location = New System.Drawing.Point(505, 111)
        Me.LblConverting.Name = "LblConverting"
        Me.LblConverting.Size = New System.Drawing.Size(254, 16)
        Me.LblConverting.TabIndex = 25
        Me.LblConverting.Text = "Now Converting 999 files... Please wait"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ButSaveFolder)
        Me.GroupBox3.Controls.Add(Me.TbSaveFolder)
        Me.GroupBox3.Controls.Add(Me.CBSaveSameFolder)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(459, 27)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(362, 63)
        Me.GroupBox3.TabIndex = 26
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Select the Folder for converted files"
        '
        'ButSaveFolder
        '
        Me.ButSaveFolder.Location = New System.Drawing.Point(342, 35)
        Me.ButSaveFolder.Name = "ButSaveFolder"
        Me.ButSaveFolder.Size = New System.Drawing.Size(14, 22)
        Me.ButSaveFolder.TabIndex = 2
        Me.ButSaveFolder.UseVisualStyleBackColor = True
        '
        'TbSaveFolder
        '
        Me.TbSaveFolder.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbSaveFolder.Location = New System.Drawing.Point(5, 36)
        Me.TbSaveFolder.Name = "TbSaveFolder"
        Me.TbSaveFolder.Size = New System.Drawing.Size(337, 20)
        Me.TbSaveFolder.TabIndex = 1
        '
        'CBSaveSameFolder
        '
        Me.CBSaveSameFolder.AutoSize = True
        Me.CBSaveSameFolder.Location = New System.Drawing.Point(9, 15)
        Me.CBSaveSameFolder.Name = "CBSaveSameFolder"
        Me.CBSaveSameFolder.Size = New System.Drawing.Size(248, 20)
        Me.CBSaveSameFolder.TabIndex = 0
        Me.CBSaveSameFolder.Text = "Save to the same folder of PF Data"
        Me.CBSaveSameFolder.UseVisualStyleBackColor = True
        '
        'GBSaveFileFormat
        '
        Me.GBSaveFileFormat.Controls.Add(Me.RButSelectMtFile)
        Me.GBSaveFileFormat.Controls.Add(Me.RButSelectRexFormat)
        Me.GBSaveFileFormat.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBSaveFileFormat.Location = New System.Drawing.Point(12, 27)
        Me.GBSaveFileFormat.Name = "GBSaveFileFormat"
        Me.GBSaveFileFormat.Size = New System.Drawing.Size(440, 63)
        Me.GBSaveFileFormat.TabIndex = 55
        Me.GBSaveFileFormat.TabStop = False
        Me.GBSaveFileFormat.Text = "Output File Format"
        '
        'RButSelectMtFile
        '
        Me.RButSelectMtFile.AutoSize = True
        Me.RButSelectMtFile.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButSelectMtFile.Location = New System.Drawing.Point(12, 16)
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
        'MFConv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(834, 616)
        Me.Controls.Add(Me.GBSaveFileFormat)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.LblConverting)
        Me.Controls.Add(Me.ProgBar)
        Me.Controls.Add(Me.CBoverwrite)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ButFileConvert)
        Me.Controls.Add(Me.TbSaveFileNames)
        Me.Controls.Add(Me.TbFileNames)
        Me.Controls.Add(Me.ButAddFiles)
        Me.Controls.Add(Me.ButSelectFiles)
        Me.Controls.Add(Me.GBFileConvert)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "MFConv"
        Me.Text = "PF-MultiFileConverter"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GBFileConvert.ResumeLayout(False)
        Me.GBFileConvert.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GBSaveFileFormat.ResumeLayout(False)
        Me.GBSaveFileFormat.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents OptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EtoAConstanteVSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CBEtoAConstant As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents GBFileConvert As System.Windows.Forms.GroupBox
    Friend WithEvents CBEdge As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RButAngleObs As System.Windows.Forms.RadioButton
    Friend WithEvents RButAngleCalc As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RButTrans As System.Windows.Forms.RadioButton
    Friend WithEvents RButFluo As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CBAbsAtom As System.Windows.Forms.ComboBox
    Friend WithEvents ButAddFiles As System.Windows.Forms.Button
    Friend WithEvents ButSelectFiles As System.Windows.Forms.Button
    Friend WithEvents TbFileNames As System.Windows.Forms.TextBox
    Friend WithEvents TbSaveFileNames As System.Windows.Forms.TextBox
    Friend WithEvents ButFileConvert As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CBoverwrite As System.Windows.Forms.CheckBox
    Friend WithEvents ProgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents LblConverting As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CBSaveSameFolder As System.Windows.Forms.CheckBox
    Friend WithEvents TbSaveFolder As System.Windows.Forms.TextBox
    Friend WithEvents ButSaveFolder As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents GBSaveFileFormat As System.Windows.Forms.GroupBox
    Friend WithEvents RButSelectMtFile As System.Windows.Forms.RadioButton
    Friend WithEvents RButSelectRexFormat As System.Windows.Forms.RadioButton

End Class

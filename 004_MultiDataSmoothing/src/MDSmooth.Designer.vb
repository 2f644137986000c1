Partial Class MDSmooth
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GBSaveFolder = New System.Windows.Forms.GroupBox()
        Me.ButSaveFolder = New System.Windows.Forms.Button()
        Me.TbSaveFolder = New System.Windows.Forms.TextBox()
        Me.CBSaveSameFolder = New System.Windows.Forms.CheckBox()
        Me.CBoverwrite = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ButDataSmoothing = New System.Windows.Forms.Button()
        Me.TbSaveFileNames = New System.Windows.Forms.TextBox()
        Me.TbFileNames = New System.Windows.Forms.TextBox()
        Me.ButAddFiles = New System.Windows.Forms.Button()
        Me.ButSelectFiles = New System.Windows.Forms.Button()
        Me.GBDataSmoothing = New System.Windows.Forms.GroupBox()
        Me.CBSmoothBlock = New System.Windows.Forms.ComboBox()
        Me.ButReadSmData = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.GBsmoothBlock4 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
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
        Me.GBsmoothBlock3 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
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
        Me.GBsmoothBlock2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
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
        Me.GBsmoothBlock1 = New System.Windows.Forms.GroupBox()
        Me.CBSmoothstep1 = New System.Windows.Forms.ComboBox()
        Me.CBSmoothPoints1 = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RButNoSmooth1 = New System.Windows.Forms.RadioButton()
        Me.RButSG1 = New System.Windows.Forms.RadioButton()
        Me.RButAverage1 = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TBSmoothEd1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TBSmoothSt1 = New System.Windows.Forms.TextBox()
        Me.LblSmoothing = New System.Windows.Forms.Label()
        Me.ProgBar = New System.Windows.Forms.ProgressBar()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LblIdentifier = New System.Windows.Forms.Label()
        Me.TbIdentifier = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ButSelectFormat = New System.Windows.Forms.Button()
        Me.GBFileFormat = New System.Windows.Forms.GroupBox()
        Me.LblInputFormat = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.LblOutputFormat = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.LblConvParameter = New System.Windows.Forms.Label()
        Me.GBSaveFolder.SuspendLayout()
        Me.GBDataSmoothing.SuspendLayout()
        Me.GBsmoothBlock4.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GBsmoothBlock3.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GBsmoothBlock2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GBsmoothBlock1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GBFileFormat.SuspendLayout()
        Me.SuspendLayout()
        '
        'GBSaveFolder
        '
        Me.GBSaveFolder.Controls.Add(Me.ButSaveFolder)
        Me.GBSaveFolder.Controls.Add(Me.TbSaveFolder)
        Me.GBSaveFolder.Controls.Add(Me.CBSaveSameFolder)
        Me.GBSaveFolder.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBSaveFolder.Location = New System.Drawing.Point(9, 515)
        Me.GBSaveFolder.Name = "GBSaveFolder"
        Me.GBSaveFolder.Size = New System.Drawing.Size(404, 71)
        Me.GBSaveFolder.TabIndex = 27
        Me.GBSaveFolder.TabStop = False
        Me.GBSaveFolder.Text = "Select the Folder for smoothed data"
        '
        'ButSaveFolder
        '
        Me.ButSaveFolder.Location = New System.Drawing.Point(381, 39)
        Me.ButSaveFolder.Name = "ButSaveFolder"
        Me.ButSaveFolder.Size = New System.Drawing.Size(14, 22)
        Me.ButSaveFolder.TabIndex = 2
        Me.ButSaveFolder.UseVisualStyleBackColor = True
        '
        'TbSaveFolder
        '
        Me.TbSaveFolder.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbSaveFolder.Location = New System.Drawing.Point(5, 41)
        Me.TbSaveFolder.Name = "TbSaveFolder"
        Me.TbSaveFolder.Size = New System.Drawing.Size(383, 20)
        Me.TbSaveFolder.TabIndex = 1
        '
        'CBSaveSameFolder
        '
        Me.CBSaveSameFolder.AutoSize = True
        Me.CBSaveSameFolder.Location = New System.Drawing.Point(7, 19)
        Me.CBSaveSameFolder.Name = "CBSaveSameFolder"
        Me.CBSaveSameFolder.Size = New System.Drawing.Size(306, 20)
        Me.CBSaveSameFolder.TabIndex = 0
        Me.CBSaveSameFolder.Text = "Save to the same folder of the Original Data"
        Me.CBSaveSameFolder.UseVisualStyleBackColor = True
        '
        'CBoverwrite
        '
        Me.CBoverwrite.AutoSize = True
        Me.CBoverwrite.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBoverwrite.Location = New System.Drawing.Point(439, 366)
        Me.CBoverwrite.Name = "CBoverwrite"
        Me.CBoverwrite.Size = New System.Drawing.Size(100, 22)
        Me.CBoverwrite.TabIndex = 34
        Me.CBoverwrite.Text = "OverWrite"
        Me.CBoverwrite.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(633, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 18)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "(max. 1000 files)"
        '
        'ButDataSmoothing
        '
        Me.ButDataSmoothing.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButDataSmoothing.ForeColor = System.Drawing.Color.Red
        Me.ButDataSmoothing.Location = New System.Drawing.Point(545, 363)
        Me.ButDataSmoothing.Name = "ButDataSmoothing"
        Me.ButDataSmoothing.Size = New System.Drawing.Size(123, 27)
        Me.ButDataSmoothing.TabIndex = 32
        Me.ButDataSmoothing.Text = "Start Smoothing"
        Me.ButDataSmoothing.UseVisualStyleBackColor = True
        '
        'TbSaveFileNames
        '
        Me.TbSaveFileNames.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.TbSaveFileNames.Location = New System.Drawing.Point(419, 393)
        Me.TbSaveFileNames.Multiline = True
        Me.TbSaveFileNames.Name = "TbSaveFileNames"
        Me.TbSaveFileNames.ReadOnly = True
        Me.TbSaveFileNames.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TbSaveFileNames.Size = New System.Drawing.Size(442, 291)
        Me.TbSaveFileNames.TabIndex = 31
        Me.TbSaveFileNames.WordWrap = False
        '
        'TbFileNames
        '
        Me.TbFileNames.Location = New System.Drawing.Point(419, 74)
        Me.TbFileNames.Multiline = True
        Me.TbFileNames.Name = "TbFileNames"
        Me.TbFileNames.ReadOnly = True
        Me.TbFileNames.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TbFileNames.Size = New System.Drawing.Size(442, 286)
        Me.TbFileNames.TabIndex = 30
        Me.TbFileNames.WordWrap = False
        '
        'ButAddFiles
        '
        Me.ButAddFiles.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButAddFiles.Location = New System.Drawing.Point(534, 48)
        Me.ButAddFiles.Name = "ButAddFiles"
        Me.ButAddFiles.Size = New System.Drawing.Size(93, 23)
        Me.ButAddFiles.TabIndex = 29
        Me.ButAddFiles.Text = "Add Files"
        Me.ButAddFiles.UseVisualStyleBackColor = True
        '
        'ButSelectFiles
        '
        Me.ButSelectFiles.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButSelectFiles.Location = New System.Drawing.Point(435, 48)
        Me.ButSelectFiles.Name = "ButSelectFiles"
        Me.ButSelectFiles.Size = New System.Drawing.Size(93, 23)
        Me.ButSelectFiles.TabIndex = 28
        Me.ButSelectFiles.Text = "Select Files"
        Me.ButSelectFiles.UseVisualStyleBackColor = True
        '
        'GBDataSmoothing
        '
        Me.GBDataSmoothing.Controls.Add(Me.CBSmoothBlock)
        Me.GBDataSmoothing.Controls.Add(Me.ButReadSmData)
        Me.GBDataSmoothing.Controls.Add(Me.Label20)
        Me.GBDataSmoothing.Controls.Add(Me.GBsmoothBlock4)
        Me.GBDataSmoothing.Controls.Add(Me.GBsmoothBlock3)
        Me.GBDataSmoothing.Controls.Add(Me.GBsmoothBlock2)
        Me.GBDataSmoothing.Controls.Add(Me.GBsmoothBlock1)
        Me.GBDataSmoothing.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBDataSmoothing.Location = New System.Drawing.Point(9, 101)
        Me.GBDataSmoothing.Name = "GBDataSmoothing"
        Me.GBDataSmoothing.Size = New System.Drawing.Size(404, 408)
        Me.GBDataSmoothing.TabIndex = 43
        Me.GBDataSmoothing.TabStop = False
        Me.GBDataSmoothing.Text = "Data Smoothing"
        '
        'CBSmoothBlock
        '
        Me.CBSmoothBlock.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3", "4"})
        Me.CBSmoothBlock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBSmoothBlock.FormattingEnabled = True
        Me.CBSmoothBlock.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.CBSmoothBlock.Location = New System.Drawing.Point(140, 18)
        Me.CBSmoothBlock.Name = "CBSmoothBlock"
        Me.CBSmoothBlock.Size = New System.Drawing.Size(51, 24)
        Me.CBSmoothBlock.TabIndex = 43
        '
        'ButReadSmData
        '
        Me.ButReadSmData.Location = New System.Drawing.Point(346, 16)
        Me.ButReadSmData.Name = "ButReadSmData"
        Me.ButReadSmData.Size = New System.Drawing.Size(50, 26)
        Me.ButReadSmData.TabIndex = 48
        Me.ButReadSmData.Text = "Read"
        Me.ButReadSmData.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(7, 21)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(127, 16)
        Me.Label20.TabIndex = 42
        Me.Label20.Text = "Number of Blocks :"
        '
        'GBsmoothBlock4
        '
        Me.GBsmoothBlock4.Controls.Add(Me.Label12)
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
        Me.GBsmoothBlock4.Location = New System.Drawing.Point(10, 313)
        Me.GBsmoothBlock4.Name = "GBsmoothBlock4"
        Me.GBsmoothBlock4.Size = New System.Drawing.Size(391, 91)
        Me.GBsmoothBlock4.TabIndex = 41
        Me.GBsmoothBlock4.TabStop = False
        Me.GBsmoothBlock4.Text = "Block 4"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(206, 26)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(29, 16)
        Me.Label12.TabIndex = 41
        Me.Label12.Text = "rep"
        '
        'CBSmoothstep4
        '
        Me.CBSmoothstep4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBSmoothstep4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBSmoothstep4.FormattingEnabled = True
        Me.CBSmoothstep4.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.CBSmoothstep4.Location = New System.Drawing.Point(196, 44)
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
        Me.CBSmoothPoints4.Location = New System.Drawing.Point(136, 45)
        Me.CBSmoothPoints4.Margin = New System.Windows.Forms.Padding(0)
        Me.CBSmoothPoints4.Name = "CBSmoothPoints4"
        Me.CBSmoothPoints4.Size = New System.Drawing.Size(53, 24)
        Me.CBSmoothPoints4.TabIndex = 39
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(140, 27)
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
        Me.GroupBox10.Location = New System.Drawing.Point(254, 8)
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
        Me.Label18.Location = New System.Drawing.Point(71, 26)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(61, 16)
        Me.Label18.TabIndex = 28
        Me.Label18.Text = "End [eV]"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBSmoothEd4
        '
        Me.TBSmoothEd4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSmoothEd4.Location = New System.Drawing.Point(71, 45)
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
        Me.Label19.Location = New System.Drawing.Point(3, 26)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(67, 16)
        Me.Label19.TabIndex = 26
        Me.Label19.Text = "Start [eV]"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBSmoothSt4
        '
        Me.TBSmoothSt4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSmoothSt4.Location = New System.Drawing.Point(5, 45)
        Me.TBSmoothSt4.Name = "TBSmoothSt4"
        Me.TBSmoothSt4.Size = New System.Drawing.Size(59, 22)
        Me.TBSmoothSt4.TabIndex = 25
        Me.TBSmoothSt4.Text = "00000.00"
        Me.TBSmoothSt4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GBsmoothBlock3
        '
        Me.GBsmoothBlock3.Controls.Add(Me.Label8)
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
        Me.GBsmoothBlock3.Location = New System.Drawing.Point(10, 221)
        Me.GBsmoothBlock3.Name = "GBsmoothBlock3"
        Me.GBsmoothBlock3.Size = New System.Drawing.Size(391, 92)
        Me.GBsmoothBlock3.TabIndex = 40
        Me.GBsmoothBlock3.TabStop = False
        Me.GBsmoothBlock3.Text = "Block 3"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(206, 29)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 16)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "rep"
        '
        'CBSmoothstep3
        '
        Me.CBSmoothstep3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBSmoothstep3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBSmoothstep3.FormattingEnabled = True
        Me.CBSmoothstep3.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.CBSmoothstep3.Location = New System.Drawing.Point(196, 48)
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
        Me.CBSmoothPoints3.Location = New System.Drawing.Point(136, 47)
        Me.CBSmoothPoints3.Margin = New System.Windows.Forms.Padding(0)
        Me.CBSmoothPoints3.Name = "CBSmoothPoints3"
        Me.CBSmoothPoints3.Size = New System.Drawing.Size(53, 24)
        Me.CBSmoothPoints3.TabIndex = 39
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(140, 29)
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
        Me.GroupBox8.Location = New System.Drawing.Point(254, 9)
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
        Me.Label14.Location = New System.Drawing.Point(71, 29)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(61, 16)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "End [eV]"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBSmoothEd3
        '
        Me.TBSmoothEd3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSmoothEd3.Location = New System.Drawing.Point(71, 48)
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
        Me.Label15.Location = New System.Drawing.Point(3, 29)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(67, 16)
        Me.Label15.TabIndex = 26
        Me.Label15.Text = "Start [eV]"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBSmoothSt3
        '
        Me.TBSmoothSt3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSmoothSt3.Location = New System.Drawing.Point(5, 48)
        Me.TBSmoothSt3.Name = "TBSmoothSt3"
        Me.TBSmoothSt3.Size = New System.Drawing.Size(59, 22)
        Me.TBSmoothSt3.TabIndex = 25
        Me.TBSmoothSt3.Text = "00000.00"
        Me.TBSmoothSt3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GBsmoothBlock2
        '
        Me.GBsmoothBlock2.Controls.Add(Me.Label2)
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
        Me.GBsmoothBlock2.Location = New System.Drawing.Point(10, 131)
        Me.GBsmoothBlock2.Name = "GBsmoothBlock2"
        Me.GBsmoothBlock2.Size = New System.Drawing.Size(391, 90)
        Me.GBsmoothBlock2.TabIndex = 39
        Me.GBsmoothBlock2.TabStop = False
        Me.GBsmoothBlock2.Text = "Block 2"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(206, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 16)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "rep"
        '
        'CBSmoothstep2
        '
        Me.CBSmoothstep2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBSmoothstep2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBSmoothstep2.FormattingEnabled = True
        Me.CBSmoothstep2.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.CBSmoothstep2.Location = New System.Drawing.Point(196, 49)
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
        Me.CBSmoothPoints2.Location = New System.Drawing.Point(136, 49)
        Me.CBSmoothPoints2.Margin = New System.Windows.Forms.Padding(0)
        Me.CBSmoothPoints2.Name = "CBSmoothPoints2"
        Me.CBSmoothPoints2.Size = New System.Drawing.Size(53, 24)
        Me.CBSmoothPoints2.TabIndex = 39
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(140, 31)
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
        Me.GroupBox6.Location = New System.Drawing.Point(254, 9)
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
        Me.Label10.Location = New System.Drawing.Point(71, 30)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(61, 16)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "End [eV]"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBSmoothEd2
        '
        Me.TBSmoothEd2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSmoothEd2.Location = New System.Drawing.Point(71, 49)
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
        Me.Label11.Location = New System.Drawing.Point(3, 30)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 16)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Start [eV]"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBSmoothSt2
        '
        Me.TBSmoothSt2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSmoothSt2.Location = New System.Drawing.Point(5, 49)
        Me.TBSmoothSt2.Name = "TBSmoothSt2"
        Me.TBSmoothSt2.Size = New System.Drawing.Size(59, 22)
        Me.TBSmoothSt2.TabIndex = 25
        Me.TBSmoothSt2.Text = "00000.00"
        Me.TBSmoothSt2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GBsmoothBlock1
        '
        Me.GBsmoothBlock1.Controls.Add(Me.CBSmoothstep1)
        Me.GBsmoothBlock1.Controls.Add(Me.CBSmoothPoints1)
        Me.GBsmoothBlock1.Controls.Add(Me.Label7)
        Me.GBsmoothBlock1.Controls.Add(Me.Label6)
        Me.GBsmoothBlock1.Controls.Add(Me.GroupBox1)
        Me.GBsmoothBlock1.Controls.Add(Me.Label5)
        Me.GBsmoothBlock1.Controls.Add(Me.TBSmoothEd1)
        Me.GBsmoothBlock1.Controls.Add(Me.Label4)
        Me.GBsmoothBlock1.Controls.Add(Me.TBSmoothSt1)
        Me.GBsmoothBlock1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBsmoothBlock1.Location = New System.Drawing.Point(10, 40)
        Me.GBsmoothBlock1.Name = "GBsmoothBlock1"
        Me.GBsmoothBlock1.Size = New System.Drawing.Size(391, 91)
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
        Me.CBSmoothstep1.Location = New System.Drawing.Point(196, 41)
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
        Me.CBSmoothPoints1.Location = New System.Drawing.Point(136, 41)
        Me.CBSmoothPoints1.Margin = New System.Windows.Forms.Padding(0)
        Me.CBSmoothPoints1.Name = "CBSmoothPoints1"
        Me.CBSmoothPoints1.Size = New System.Drawing.Size(53, 24)
        Me.CBSmoothPoints1.TabIndex = 39
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(206, 23)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 16)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "rep"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(140, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 16)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "Points"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RButNoSmooth1)
        Me.GroupBox1.Controls.Add(Me.RButSG1)
        Me.GroupBox1.Controls.Add(Me.RButAverage1)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(254, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(133, 76)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Method"
        '
        'RButNoSmooth1
        '
        Me.RButNoSmooth1.AutoSize = True
        Me.RButNoSmooth1.Location = New System.Drawing.Point(4, 55)
        Me.RButNoSmooth1.Name = "RButNoSmooth1"
        Me.RButNoSmooth1.Size = New System.Drawing.Size(120, 20)
        Me.RButNoSmooth1.TabIndex = 54
        Me.RButNoSmooth1.TabStop = True
        Me.RButNoSmooth1.Text = "Do not Smooth"
        Me.RButNoSmooth1.UseVisualStyleBackColor = True
        '
        'RButSG1
        '
        Me.RButSG1.AutoSize = True
        Me.RButSG1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButSG1.Location = New System.Drawing.Point(3, 35)
        Me.RButSG1.Name = "RButSG1"
        Me.RButSG1.Size = New System.Drawing.Size(128, 20)
        Me.RButSG1.TabIndex = 30
        Me.RButSG1.Text = "Savitzky - Golay"
        Me.RButSG1.UseVisualStyleBackColor = True
        '
        'RButAverage1
        '
        Me.RButAverage1.AutoSize = True
        Me.RButAverage1.Checked = True
        Me.RButAverage1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButAverage1.Location = New System.Drawing.Point(3, 15)
        Me.RButAverage1.Name = "RButAverage1"
        Me.RButAverage1.Size = New System.Drawing.Size(79, 20)
        Me.RButAverage1.TabIndex = 29
        Me.RButAverage1.TabStop = True
        Me.RButAverage1.Text = "Average"
        Me.RButAverage1.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(71, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 16)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "End [eV]"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBSmoothEd1
        '
        Me.TBSmoothEd1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSmoothEd1.Location = New System.Drawing.Point(71, 42)
        Me.TBSmoothEd1.Name = "TBSmoothEd1"
        Me.TBSmoothEd1.Size = New System.Drawing.Size(59, 22)
        Me.TBSmoothEd1.TabIndex = 27
        Me.TBSmoothEd1.Text = "00000.00"
        Me.TBSmoothEd1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 16)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Start [eV]"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBSmoothSt1
        '
        Me.TBSmoothSt1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSmoothSt1.Location = New System.Drawing.Point(5, 42)
        Me.TBSmoothSt1.Name = "TBSmoothSt1"
        Me.TBSmoothSt1.Size = New System.Drawing.Size(59, 22)
        Me.TBSmoothSt1.TabIndex = 25
        Me.TBSmoothSt1.Text = "00000.00"
        Me.TBSmoothSt1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblSmoothing
        '
        Me.LblSmoothing.AutoSize = True
        Me.LblSmoothing.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSmoothing.Location = New System.Drawing.Point(512, 3)
        Me.LblSmoothing.Name = "LblSmoothing"
        Me.LblSmoothing.Size = New System.Drawing.Size(254, 16)
        Me.LblSmoothing.TabIndex = 45
        Me.LblSmoothing.Text = "Now Smoothing 999 files... Please wait"
        '
        'ProgBar
        '
        Me.ProgBar.Location = New System.Drawing.Point(453, 22)
        Me.ProgBar.Name = "ProgBar"
        Me.ProgBar.Size = New System.Drawing.Size(404, 20)
        Me.ProgBar.TabIndex = 44
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LblIdentifier)
        Me.GroupBox2.Controls.Add(Me.TbIdentifier)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(9, 592)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(403, 64)
        Me.GroupBox2.TabIndex = 46
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Identifier"
        '
        'LblIdentifier
        '
        Me.LblIdentifier.AutoSize = True
        Me.LblIdentifier.Location = New System.Drawing.Point(4, 17)
        Me.LblIdentifier.Name = "LblIdentifier"
        Me.LblIdentifier.Size = New System.Drawing.Size(322, 16)
        Me.LblIdentifier.TabIndex = 1
        Me.LblIdentifier.Text = "File name is ""Original file name_"" Identifier "".ex3"
        '
        'TbIdentifier
        '
        Me.TbIdentifier.Location = New System.Drawing.Point(3, 36)
        Me.TbIdentifier.Name = "TbIdentifier"
        Me.TbIdentifier.Size = New System.Drawing.Size(344, 22)
        Me.TbIdentifier.TabIndex = 0
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ButSelectFormat
        '
        Me.ButSelectFormat.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButSelectFormat.Location = New System.Drawing.Point(323, 16)
        Me.ButSelectFormat.Name = "ButSelectFormat"
        Me.ButSelectFormat.Size = New System.Drawing.Size(72, 23)
        Me.ButSelectFormat.TabIndex = 48
        Me.ButSelectFormat.Text = "Select"
        Me.ButSelectFormat.UseVisualStyleBackColor = True
        '
        'GBFileFormat
        '
        Me.GBFileFormat.Controls.Add(Me.LblConvParameter)
        Me.GBFileFormat.Controls.Add(Me.Label22)
        Me.GBFileFormat.Controls.Add(Me.LblOutputFormat)
        Me.GBFileFormat.Controls.Add(Me.LblInputFormat)
        Me.GBFileFormat.Controls.Add(Me.Label21)
        Me.GBFileFormat.Controls.Add(Me.Label16)
        Me.GBFileFormat.Controls.Add(Me.ButSelectFormat)
        Me.GBFileFormat.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBFileFormat.Location = New System.Drawing.Point(9, 15)
        Me.GBFileFormat.Name = "GBFileFormat"
        Me.GBFileFormat.Size = New System.Drawing.Size(404, 75)
        Me.GBFileFormat.TabIndex = 49
        Me.GBFileFormat.TabStop = False
        Me.GBFileFormat.Text = "Input / Output File Format"
        '
        'LblInputFormat
        '
        Me.LblInputFormat.AutoSize = True
        Me.LblInputFormat.Location = New System.Drawing.Point(96, 19)
        Me.LblInputFormat.Name = "LblInputFormat"
        Me.LblInputFormat.Size = New System.Drawing.Size(73, 16)
        Me.LblInputFormat.TabIndex = 51
        Me.LblInputFormat.Text = "file format"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(5, 37)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(86, 16)
        Me.Label21.TabIndex = 50
        Me.Label21.Text = "Output File :"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(15, 19)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(76, 16)
        Me.Label16.TabIndex = 49
        Me.Label16.Text = "Input File :"
        '
        'LblOutputFormat
        '
        Me.LblOutputFormat.AutoSize = True
        Me.LblOutputFormat.Location = New System.Drawing.Point(96, 37)
        Me.LblOutputFormat.Name = "LblOutputFormat"
        Me.LblOutputFormat.Size = New System.Drawing.Size(73, 16)
        Me.LblOutputFormat.TabIndex = 52
        Me.LblOutputFormat.Text = "file format"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(4, 56)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(87, 16)
        Me.Label22.TabIndex = 53
        Me.Label22.Text = "Parameter  :"
        '
        'LblConvParameter
        '
        Me.LblConvParameter.AutoSize = True
        Me.LblConvParameter.Location = New System.Drawing.Point(96, 56)
        Me.LblConvParameter.Name = "LblConvParameter"
        Me.LblConvParameter.Size = New System.Drawing.Size(75, 16)
        Me.LblConvParameter.TabIndex = 54
        Me.LblConvParameter.Text = "Parameter"
        '
        'MDSmooth
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(869, 688)
        Me.Controls.Add(Me.GBFileFormat)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.LblSmoothing)
        Me.Controls.Add(Me.ProgBar)
        Me.Controls.Add(Me.GBDataSmoothing)
        Me.Controls.Add(Me.CBoverwrite)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ButDataSmoothing)
        Me.Controls.Add(Me.TbSaveFileNames)
        Me.Controls.Add(Me.TbFileNames)
        Me.Controls.Add(Me.ButAddFiles)
        Me.Controls.Add(Me.ButSelectFiles)
        Me.Controls.Add(Me.GBSaveFolder)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "MDSmooth"
        Me.Text = "MultiDataSmoothing"
        Me.GBSaveFolder.ResumeLayout(False)
        Me.GBSaveFolder.PerformLayout()
        Me.GBDataSmoothing.ResumeLayout(False)
        Me.GBDataSmoothing.PerformLayout()
        Me.GBsmoothBlock4.ResumeLayout(False)
        Me.GBsmoothBlock4.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GBsmoothBlock3.ResumeLayout(False)
        Me.GBsmoothBlock3.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GBsmoothBlock2.ResumeLayout(False)
        Me.GBsmoothBlock2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GBsmoothBlock1.ResumeLayout(False)
        Me.GBsmoothBlock1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GBFileFormat.ResumeLayout(False)
        Me.GBFileFormat.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

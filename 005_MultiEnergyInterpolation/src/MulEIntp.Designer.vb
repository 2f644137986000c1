<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MulEIntp
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TbFileNames = New System.Windows.Forms.TextBox()
        Me.ButAddFiles = New System.Windows.Forms.Button()
        Me.ButSelectFiles = New System.Windows.Forms.Button()
        Me.CBoverwrite = New System.Windows.Forms.CheckBox()
        Me.TbSaveFileNames = New System.Windows.Forms.TextBox()
        Me.ButInterpolation = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblIntEFilename = New System.Windows.Forms.Label()
        Me.TBIntmemo = New System.Windows.Forms.TextBox()
        Me.ButMakeIntFile = New System.Windows.Forms.Button()
        Me.ButReadIntFile = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LblIdentifier = New System.Windows.Forms.Label()
        Me.TbIdentifier = New System.Windows.Forms.TextBox()
        Me.GBSaveFolder = New System.Windows.Forms.GroupBox()
        Me.ButSaveFolder = New System.Windows.Forms.Button()
        Me.TbSaveFolder = New System.Windows.Forms.TextBox()
        Me.CBSaveSameFolder = New System.Windows.Forms.CheckBox()
        Me.LblInterpolation = New System.Windows.Forms.Label()
        Me.ProgBar = New System.Windows.Forms.ProgressBar()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.GBFileFormat = New System.Windows.Forms.GroupBox()
        Me.LblConvParameter = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.LblOutputFormat = New System.Windows.Forms.Label()
        Me.LblInputFormat = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ButSelectFormat = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.GBSaveFolder.SuspendLayout()
        Me.GBFileFormat.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(358, 180)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 18)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "(max. 1000 files)"
        '
        'TbFileNames
        '
        Me.TbFileNames.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbFileNames.Location = New System.Drawing.Point(137, 204)
        Me.TbFileNames.Multiline = True
        Me.TbFileNames.Name = "TbFileNames"
        Me.TbFileNames.ReadOnly = True
        Me.TbFileNames.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TbFileNames.Size = New System.Drawing.Size(646, 227)
        Me.TbFileNames.TabIndex = 36
        Me.TbFileNames.WordWrap = False
        '
        'ButAddFiles
        '
        Me.ButAddFiles.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButAddFiles.Location = New System.Drawing.Point(259, 177)
        Me.ButAddFiles.Name = "ButAddFiles"
        Me.ButAddFiles.Size = New System.Drawing.Size(93, 23)
        Me.ButAddFiles.TabIndex = 35
        Me.ButAddFiles.Text = "Add Files"
        Me.ButAddFiles.UseVisualStyleBackColor = True
        '
        'ButSelectFiles
        '
        Me.ButSelectFiles.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButSelectFiles.Location = New System.Drawing.Point(160, 177)
        Me.ButSelectFiles.Name = "ButSelectFiles"
        Me.ButSelectFiles.Size = New System.Drawing.Size(93, 23)
        Me.ButSelectFiles.TabIndex = 34
        Me.ButSelectFiles.Text = "Select Files"
        Me.ButSelectFiles.UseVisualStyleBackColor = True
        '
        'CBoverwrite
        '
        Me.CBoverwrite.AutoSize = True
        Me.CBoverwrite.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBoverwrite.Location = New System.Drawing.Point(153, 440)
        Me.CBoverwrite.Name = "CBoverwrite"
        Me.CBoverwrite.Size = New System.Drawing.Size(100, 22)
        Me.CBoverwrite.TabIndex = 39
        Me.CBoverwrite.Text = "OverWrite"
        Me.CBoverwrite.UseVisualStyleBackColor = True
        '
        'TbSaveFileNames
        '
        Me.TbSaveFileNames.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.TbSaveFileNames.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbSaveFileNames.Location = New System.Drawing.Point(139, 467)
        Me.TbSaveFileNames.Multiline = True
        Me.TbSaveFileNames.Name = "TbSaveFileNames"
        Me.TbSaveFileNames.ReadOnly = True
        Me.TbSaveFileNames.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TbSaveFileNames.Size = New System.Drawing.Size(646, 227)
        Me.TbSaveFileNames.TabIndex = 38
        Me.TbSaveFileNames.WordWrap = False
        '
        'ButInterpolation
        '
        Me.ButInterpolation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButInterpolation.ForeColor = System.Drawing.Color.Red
        Me.ButInterpolation.Location = New System.Drawing.Point(259, 439)
        Me.ButInterpolation.Name = "ButInterpolation"
        Me.ButInterpolation.Size = New System.Drawing.Size(94, 23)
        Me.ButInterpolation.TabIndex = 2
        Me.ButInterpolation.Text = "Interpolate"
        Me.ButInterpolation.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 131)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Energy File:"
        '
        'LblIntEFilename
        '
        Me.LblIntEFilename.AutoEllipsis = True
        Me.LblIntEFilename.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblIntEFilename.Location = New System.Drawing.Point(10, 149)
        Me.LblIntEFilename.Name = "LblIntEFilename"
        Me.LblIntEFilename.Size = New System.Drawing.Size(518, 23)
        Me.LblIntEFilename.TabIndex = 4
        '
        'TBIntmemo
        '
        Me.TBIntmemo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBIntmemo.Location = New System.Drawing.Point(3, 204)
        Me.TBIntmemo.Multiline = True
        Me.TBIntmemo.Name = "TBIntmemo"
        Me.TBIntmemo.ReadOnly = True
        Me.TBIntmemo.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TBIntmemo.Size = New System.Drawing.Size(130, 490)
        Me.TBIntmemo.TabIndex = 3
        '
        'ButMakeIntFile
        '
        Me.ButMakeIntFile.Location = New System.Drawing.Point(65, 177)
        Me.ButMakeIntFile.Name = "ButMakeIntFile"
        Me.ButMakeIntFile.Size = New System.Drawing.Size(54, 21)
        Me.ButMakeIntFile.TabIndex = 1
        Me.ButMakeIntFile.Text = "Set"
        Me.ButMakeIntFile.UseVisualStyleBackColor = True
        '
        'ButReadIntFile
        '
        Me.ButReadIntFile.Location = New System.Drawing.Point(5, 177)
        Me.ButReadIntFile.Name = "ButReadIntFile"
        Me.ButReadIntFile.Size = New System.Drawing.Size(54, 21)
        Me.ButReadIntFile.TabIndex = 0
        Me.ButReadIntFile.Text = "Read"
        Me.ButReadIntFile.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LblIdentifier)
        Me.GroupBox2.Controls.Add(Me.TbIdentifier)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(395, 83)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(346, 64)
        Me.GroupBox2.TabIndex = 47
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Identifier"
        '
        'LblIdentifier
        '
        Me.LblIdentifier.AutoSize = True
        Me.LblIdentifier.Location = New System.Drawing.Point(4, 17)
        Me.LblIdentifier.Name = "LblIdentifier"
        Me.LblIdentifier.Size = New System.Drawing.Size(325, 16)
        Me.LblIdentifier.TabIndex = 1
        Me.LblIdentifier.Text = "File name is  Selected file name_"" Identifier "".ex3"
        '
        'TbIdentifier
        '
        Me.TbIdentifier.Location = New System.Drawing.Point(3, 36)
        Me.TbIdentifier.Name = "TbIdentifier"
        Me.TbIdentifier.Size = New System.Drawing.Size(326, 22)
        Me.TbIdentifier.TabIndex = 0
        '
        'GBSaveFolder
        '
        Me.GBSaveFolder.Controls.Add(Me.ButSaveFolder)
        Me.GBSaveFolder.Controls.Add(Me.TbSaveFolder)
        Me.GBSaveFolder.Controls.Add(Me.CBSaveSameFolder)
        Me.GBSaveFolder.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBSaveFolder.Location = New System.Drawing.Point(395, 6)
        Me.GBSaveFolder.Name = "GBSaveFolder"
        Me.GBSaveFolder.Size = New System.Drawing.Size(404, 75)
        Me.GBSaveFolder.TabIndex = 48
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
        'LblInterpolation
        '
        Me.LblInterpolation.AutoSize = True
        Me.LblInterpolation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInterpolation.Location = New System.Drawing.Point(62, 89)
        Me.LblInterpolation.Name = "LblInterpolation"
        Me.LblInterpolation.Size = New System.Drawing.Size(266, 16)
        Me.LblInterpolation.TabIndex = 50
        Me.LblInterpolation.Text = "Now Interpolating 999 files... Please wait"
        '
        'ProgBar
        '
        Me.ProgBar.Location = New System.Drawing.Point(10, 108)
        Me.ProgBar.Name = "ProgBar"
        Me.ProgBar.Size = New System.Drawing.Size(372, 20)
        Me.ProgBar.TabIndex = 49
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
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
        Me.GBFileFormat.Location = New System.Drawing.Point(10, 6)
        Me.GBFileFormat.Name = "GBFileFormat"
        Me.GBFileFormat.Size = New System.Drawing.Size(379, 75)
        Me.GBFileFormat.TabIndex = 51
        Me.GBFileFormat.TabStop = False
        Me.GBFileFormat.Text = "Input / Output File Format"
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
        'LblOutputFormat
        '
        Me.LblOutputFormat.AutoSize = True
        Me.LblOutputFormat.Location = New System.Drawing.Point(96, 37)
        Me.LblOutputFormat.Name = "LblOutputFormat"
        Me.LblOutputFormat.Size = New System.Drawing.Size(73, 16)
        Me.LblOutputFormat.TabIndex = 52
        Me.LblOutputFormat.Text = "file format"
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
        'ButSelectFormat
        '
        Me.ButSelectFormat.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButSelectFormat.Location = New System.Drawing.Point(301, 30)
        Me.ButSelectFormat.Name = "ButSelectFormat"
        Me.ButSelectFormat.Size = New System.Drawing.Size(72, 23)
        Me.ButSelectFormat.TabIndex = 48
        Me.ButSelectFormat.Text = "Select"
        Me.ButSelectFormat.UseVisualStyleBackColor = True
        '
        'MulEIntp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(806, 697)
        Me.Controls.Add(Me.GBFileFormat)
        Me.Controls.Add(Me.LblInterpolation)
        Me.Controls.Add(Me.ProgBar)
        Me.Controls.Add(Me.GBSaveFolder)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LblIntEFilename)
        Me.Controls.Add(Me.ButInterpolation)
        Me.Controls.Add(Me.CBoverwrite)
        Me.Controls.Add(Me.TbSaveFileNames)
        Me.Controls.Add(Me.ButReadIntFile)
        Me.Controls.Add(Me.ButMakeIntFile)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TbFileNames)
        Me.Controls.Add(Me.TBIntmemo)
        Me.Controls.Add(Me.ButAddFiles)
        Me.Controls.Add(Me.ButSelectFiles)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.Name = "MulEIntp"
        Me.Text = "Multi Energy Interpolation"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GBSaveFolder.ResumeLayout(False)
        Me.GBSaveFolder.PerformLayout()
        Me.GBFileFormat.ResumeLayout(False)
        Me.GBFileFormat.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TbFileNames As System.Windows.Forms.TextBox
    Friend WithEvents ButAddFiles As System.Windows.Forms.Button
    Friend WithEvents ButSelectFiles As System.Windows.Forms.Button
    Friend WithEvents CBoverwrite As System.Windows.Forms.CheckBox
    Friend WithEvents TbSaveFileNames As System.Windows.Forms.TextBox
    Friend WithEvents ButInterpolation As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LblIntEFilename As System.Windows.Forms.Label
    Friend WithEvents TBIntmemo As System.Windows.Forms.TextBox
    Friend WithEvents ButMakeIntFile As System.Windows.Forms.Button
    Friend WithEvents ButReadIntFile As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LblIdentifier As System.Windows.Forms.Label
    Friend WithEvents TbIdentifier As System.Windows.Forms.TextBox
    Friend WithEvents GBSaveFolder As System.Windows.Forms.GroupBox
    Friend WithEvents ButSaveFolder As System.Windows.Forms.Button
    Friend WithEvents TbSaveFolder As System.Windows.Forms.TextBox
    Friend WithEvents CBSaveSameFolder As System.Windows.Forms.CheckBox
    Friend WithEvents LblInterpolation As System.Windows.Forms.Label
    Friend WithEvents ProgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents GBFileFormat As GroupBox
    Friend WithEvents LblConvParameter As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents LblOutputFormat As Label
    Friend WithEvents LblInputFormat As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents ButSelectFormat As Button
End Class

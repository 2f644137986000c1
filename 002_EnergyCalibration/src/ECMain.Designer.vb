<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ECMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ButSelectFiles = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.TbFileNames = New System.Windows.Forms.TextBox
        Me.ButAddFiles = New System.Windows.Forms.Button
        Me.ButEnergyCalibration = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.TbShiftEnergy = New System.Windows.Forms.TextBox
        Me.TbSaveFileNames = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TbIdentifier = New System.Windows.Forms.TextBox
        Me.LblShifting = New System.Windows.Forms.Label
        Me.ProgBar = New System.Windows.Forms.ProgressBar
        Me.GBSaveFolder = New System.Windows.Forms.GroupBox
        Me.ButSaveFolder = New System.Windows.Forms.Button
        Me.TbSaveFolder = New System.Windows.Forms.TextBox
        Me.CBSaveSameFolder = New System.Windows.Forms.CheckBox
        Me.CBoverwrite = New System.Windows.Forms.CheckBox
        Me.GroupBox2.SuspendLayout()
        Me.GBSaveFolder.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButSelectFiles
        '
        Me.ButSelectFiles.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButSelectFiles.Location = New System.Drawing.Point(12, 17)
        Me.ButSelectFiles.Name = "ButSelectFiles"
        Me.ButSelectFiles.Size = New System.Drawing.Size(93, 23)
        Me.ButSelectFiles.TabIndex = 0
        Me.ButSelectFiles.Text = "Select Files"
        Me.ButSelectFiles.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Multiselect = True
        '
        'TbFileNames
        '
        Me.TbFileNames.Location = New System.Drawing.Point(12, 42)
        Me.TbFileNames.Multiline = True
        Me.TbFileNames.Name = "TbFileNames"
        Me.TbFileNames.ReadOnly = True
        Me.TbFileNames.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TbFileNames.Size = New System.Drawing.Size(529, 178)
        Me.TbFileNames.TabIndex = 1
        Me.TbFileNames.WordWrap = False
        '
        'ButAddFiles
        '
        Me.ButAddFiles.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButAddFiles.Location = New System.Drawing.Point(111, 17)
        Me.ButAddFiles.Name = "ButAddFiles"
        Me.ButAddFiles.Size = New System.Drawing.Size(93, 23)
        Me.ButAddFiles.TabIndex = 2
        Me.ButAddFiles.Text = "Add Files"
        Me.ButAddFiles.UseVisualStyleBackColor = True
        '
        'ButEnergyCalibration
        '
        Me.ButEnergyCalibration.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButEnergyCalibration.Location = New System.Drawing.Point(448, 367)
        Me.ButEnergyCalibration.Name = "ButEnergyCalibration"
        Me.ButEnergyCalibration.Size = New System.Drawing.Size(93, 23)
        Me.ButEnergyCalibration.TabIndex = 4
        Me.ButEnergyCalibration.Text = "Calibration"
        Me.ButEnergyCalibration.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 367)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Shift Energy [eV]"
        '
        'TbShiftEnergy
        '
        Me.TbShiftEnergy.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbShiftEnergy.Location = New System.Drawing.Point(132, 364)
        Me.TbShiftEnergy.Name = "TbShiftEnergy"
        Me.TbShiftEnergy.Size = New System.Drawing.Size(96, 22)
        Me.TbShiftEnergy.TabIndex = 6
        Me.TbShiftEnergy.Text = "00.0000000"
        Me.TbShiftEnergy.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TbSaveFileNames
        '
        Me.TbSaveFileNames.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.TbSaveFileNames.Location = New System.Drawing.Point(12, 391)
        Me.TbSaveFileNames.Multiline = True
        Me.TbSaveFileNames.Name = "TbSaveFileNames"
        Me.TbSaveFileNames.ReadOnly = True
        Me.TbSaveFileNames.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TbSaveFileNames.Size = New System.Drawing.Size(529, 210)
        Me.TbSaveFileNames.TabIndex = 9
        Me.TbSaveFileNames.WordWrap = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.TbIdentifier)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 294)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(403, 64)
        Me.GroupBox2.TabIndex = 50
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Identifier"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(322, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "File name is ""Original file name_"" Identifier "".ex3"
        '
        'TbIdentifier
        '
        Me.TbIdentifier.Location = New System.Drawing.Point(3, 36)
        Me.TbIdentifier.Name = "TbIdentifier"
        Me.TbIdentifier.Size = New System.Drawing.Size(344, 22)
        Me.TbIdentifier.TabIndex = 0
        '
        'LblShifting
        '
        Me.LblShifting.AutoSize = True
        Me.LblShifting.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblShifting.Location = New System.Drawing.Point(252, 2)
        Me.LblShifting.Name = "LblShifting"
        Me.LblShifting.Size = New System.Drawing.Size(254, 16)
        Me.LblShifting.TabIndex = 49
        Me.LblShifting.Text = "Now Smoothing 999 files... Please wait"
        '
        'ProgBar
        '
        Me.ProgBar.Location = New System.Drawing.Point(210, 20)
        Me.ProgBar.Name = "ProgBar"
        Me.ProgBar.Size = New System.Drawing.Size(339, 20)
        Me.ProgBar.TabIndex = 48
        '
        'GBSaveFolder
        '
        Me.GBSaveFolder.Controls.Add(Me.ButSaveFolder)
        Me.GBSaveFolder.Controls.Add(Me.TbSaveFolder)
        Me.GBSaveFolder.Controls.Add(Me.CBSaveSameFolder)
        Me.GBSaveFolder.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBSaveFolder.Location = New System.Drawing.Point(12, 221)
        Me.GBSaveFolder.Name = "GBSaveFolder"
        Me.GBSaveFolder.Size = New System.Drawing.Size(404, 71)
        Me.GBSaveFolder.TabIndex = 47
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
        Me.CBoverwrite.Location = New System.Drawing.Point(342, 368)
        Me.CBoverwrite.Name = "CBoverwrite"
        Me.CBoverwrite.Size = New System.Drawing.Size(100, 22)
        Me.CBoverwrite.TabIndex = 51
        Me.CBoverwrite.Text = "OverWrite"
        Me.CBoverwrite.UseVisualStyleBackColor = True
        '
        'ECMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(553, 607)
        Me.Controls.Add(Me.CBoverwrite)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.LblShifting)
        Me.Controls.Add(Me.ProgBar)
        Me.Controls.Add(Me.GBSaveFolder)
        Me.Controls.Add(Me.TbSaveFileNames)
        Me.Controls.Add(Me.TbShiftEnergy)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButEnergyCalibration)
        Me.Controls.Add(Me.ButAddFiles)
        Me.Controls.Add(Me.TbFileNames)
        Me.Controls.Add(Me.ButSelectFiles)
        Me.Name = "ECMain"
        Me.Text = "Energy Calibration"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GBSaveFolder.ResumeLayout(False)
        Me.GBSaveFolder.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButSelectFiles As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents TbFileNames As System.Windows.Forms.TextBox
    Friend WithEvents ButAddFiles As System.Windows.Forms.Button
    Friend WithEvents ButEnergyCalibration As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TbShiftEnergy As System.Windows.Forms.TextBox
    Friend WithEvents TbSaveFileNames As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TbIdentifier As System.Windows.Forms.TextBox
    Friend WithEvents LblShifting As System.Windows.Forms.Label
    Friend WithEvents ProgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents GBSaveFolder As System.Windows.Forms.GroupBox
    Friend WithEvents ButSaveFolder As System.Windows.Forms.Button
    Friend WithEvents TbSaveFolder As System.Windows.Forms.TextBox
    Friend WithEvents CBSaveSameFolder As System.Windows.Forms.CheckBox
    Friend WithEvents CBoverwrite As System.Windows.Forms.CheckBox

End Class

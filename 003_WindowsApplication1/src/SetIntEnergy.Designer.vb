<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetIntEnergy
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SetIntEnergy))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TbSetEnergy1 = New System.Windows.Forms.TextBox()
        Me.TbSetEnergy2 = New System.Windows.Forms.TextBox()
        Me.TbSetEnergy3 = New System.Windows.Forms.TextBox()
        Me.TbSetEnergyStep1 = New System.Windows.Forms.TextBox()
        Me.TbSetEnergyStep2 = New System.Windows.Forms.TextBox()
        Me.TbSetEnergy4 = New System.Windows.Forms.TextBox()
        Me.TbSetEnergyStep3 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TbSetEnergy5 = New System.Windows.Forms.TextBox()
        Me.TbSetEnergyStep4 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LblDataPoints1 = New System.Windows.Forms.Label()
        Me.LblDataPoints2 = New System.Windows.Forms.Label()
        Me.LblDataPoints3 = New System.Windows.Forms.Label()
        Me.LblDataPoints4 = New System.Windows.Forms.Label()
        Me.TbIntEnergySet = New System.Windows.Forms.TextBox()
        Me.TbSetEnergy6 = New System.Windows.Forms.TextBox()
        Me.TbSetEnergyStep5 = New System.Windows.Forms.TextBox()
        Me.LblDataPoints5 = New System.Windows.Forms.Label()
        Me.ButCheckIntE = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CbNumberofBlocks = New System.Windows.Forms.ComboBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.IntEnergyFileSaveToolStripBut = New System.Windows.Forms.ToolStripButton()
        Me.ButSetIntE = New System.Windows.Forms.Button()
        Me.ButSaveIntE = New System.Windows.Forms.Button()
        Me.ButClose = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(21, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Energy [eV]"
        '
        'TbSetEnergy1
        '
        Me.TbSetEnergy1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbSetEnergy1.Location = New System.Drawing.Point(18, 103)
        Me.TbSetEnergy1.Name = "TbSetEnergy1"
        Me.TbSetEnergy1.Size = New System.Drawing.Size(84, 22)
        Me.TbSetEnergy1.TabIndex = 1
        Me.TbSetEnergy1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TbSetEnergy2
        '
        Me.TbSetEnergy2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbSetEnergy2.Location = New System.Drawing.Point(18, 146)
        Me.TbSetEnergy2.Name = "TbSetEnergy2"
        Me.TbSetEnergy2.Size = New System.Drawing.Size(84, 22)
        Me.TbSetEnergy2.TabIndex = 2
        Me.TbSetEnergy2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TbSetEnergy3
        '
        Me.TbSetEnergy3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbSetEnergy3.Location = New System.Drawing.Point(18, 188)
        Me.TbSetEnergy3.Name = "TbSetEnergy3"
        Me.TbSetEnergy3.Size = New System.Drawing.Size(84, 22)
        Me.TbSetEnergy3.TabIndex = 3
        Me.TbSetEnergy3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TbSetEnergyStep1
        '
        Me.TbSetEnergyStep1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbSetEnergyStep1.Location = New System.Drawing.Point(129, 125)
        Me.TbSetEnergyStep1.Name = "TbSetEnergyStep1"
        Me.TbSetEnergyStep1.Size = New System.Drawing.Size(56, 22)
        Me.TbSetEnergyStep1.TabIndex = 4
        Me.TbSetEnergyStep1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TbSetEnergyStep2
        '
        Me.TbSetEnergyStep2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbSetEnergyStep2.Location = New System.Drawing.Point(129, 166)
        Me.TbSetEnergyStep2.Name = "TbSetEnergyStep2"
        Me.TbSetEnergyStep2.Size = New System.Drawing.Size(56, 22)
        Me.TbSetEnergyStep2.TabIndex = 5
        Me.TbSetEnergyStep2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TbSetEnergy4
        '
        Me.TbSetEnergy4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbSetEnergy4.Location = New System.Drawing.Point(18, 230)
        Me.TbSetEnergy4.Name = "TbSetEnergy4"
        Me.TbSetEnergy4.Size = New System.Drawing.Size(84, 22)
        Me.TbSetEnergy4.TabIndex = 6
        Me.TbSetEnergy4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TbSetEnergyStep3
        '
        Me.TbSetEnergyStep3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbSetEnergyStep3.Location = New System.Drawing.Point(129, 209)
        Me.TbSetEnergyStep3.Name = "TbSetEnergyStep3"
        Me.TbSetEnergyStep3.Size = New System.Drawing.Size(56, 22)
        Me.TbSetEnergyStep3.TabIndex = 7
        Me.TbSetEnergyStep3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(126, 103)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 16)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Step [eV]"
        '
        'TbSetEnergy5
        '
        Me.TbSetEnergy5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbSetEnergy5.Location = New System.Drawing.Point(18, 272)
        Me.TbSetEnergy5.Name = "TbSetEnergy5"
        Me.TbSetEnergy5.Size = New System.Drawing.Size(84, 22)
        Me.TbSetEnergy5.TabIndex = 9
        Me.TbSetEnergy5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TbSetEnergyStep4
        '
        Me.TbSetEnergyStep4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbSetEnergyStep4.Location = New System.Drawing.Point(129, 250)
        Me.TbSetEnergyStep4.Name = "TbSetEnergyStep4"
        Me.TbSetEnergyStep4.Size = New System.Drawing.Size(56, 22)
        Me.TbSetEnergyStep4.TabIndex = 10
        Me.TbSetEnergyStep4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(198, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 16)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Data points"
        '
        'LblDataPoints1
        '
        Me.LblDataPoints1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblDataPoints1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDataPoints1.Location = New System.Drawing.Point(210, 125)
        Me.LblDataPoints1.Name = "LblDataPoints1"
        Me.LblDataPoints1.Size = New System.Drawing.Size(45, 21)
        Me.LblDataPoints1.TabIndex = 12
        Me.LblDataPoints1.Text = "0000"
        Me.LblDataPoints1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblDataPoints2
        '
        Me.LblDataPoints2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblDataPoints2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDataPoints2.Location = New System.Drawing.Point(210, 166)
        Me.LblDataPoints2.Name = "LblDataPoints2"
        Me.LblDataPoints2.Size = New System.Drawing.Size(45, 21)
        Me.LblDataPoints2.TabIndex = 13
        Me.LblDataPoints2.Text = "0000"
        Me.LblDataPoints2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblDataPoints3
        '
        Me.LblDataPoints3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblDataPoints3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDataPoints3.Location = New System.Drawing.Point(210, 209)
        Me.LblDataPoints3.Name = "LblDataPoints3"
        Me.LblDataPoints3.Size = New System.Drawing.Size(45, 21)
        Me.LblDataPoints3.TabIndex = 14
        Me.LblDataPoints3.Text = "0000"
        Me.LblDataPoints3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblDataPoints4
        '
        Me.LblDataPoints4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblDataPoints4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDataPoints4.Location = New System.Drawing.Point(210, 250)
        Me.LblDataPoints4.Name = "LblDataPoints4"
        Me.LblDataPoints4.Size = New System.Drawing.Size(45, 21)
        Me.LblDataPoints4.TabIndex = 15
        Me.LblDataPoints4.Text = "0000"
        Me.LblDataPoints4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TbIntEnergySet
        '
        Me.TbIntEnergySet.Location = New System.Drawing.Point(284, 36)
        Me.TbIntEnergySet.Multiline = True
        Me.TbIntEnergySet.Name = "TbIntEnergySet"
        Me.TbIntEnergySet.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TbIntEnergySet.Size = New System.Drawing.Size(179, 356)
        Me.TbIntEnergySet.TabIndex = 16
        '
        'TbSetEnergy6
        '
        Me.TbSetEnergy6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbSetEnergy6.Location = New System.Drawing.Point(18, 313)
        Me.TbSetEnergy6.Name = "TbSetEnergy6"
        Me.TbSetEnergy6.Size = New System.Drawing.Size(84, 22)
        Me.TbSetEnergy6.TabIndex = 17
        Me.TbSetEnergy6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TbSetEnergyStep5
        '
        Me.TbSetEnergyStep5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbSetEnergyStep5.Location = New System.Drawing.Point(129, 292)
        Me.TbSetEnergyStep5.Name = "TbSetEnergyStep5"
        Me.TbSetEnergyStep5.Size = New System.Drawing.Size(56, 22)
        Me.TbSetEnergyStep5.TabIndex = 18
        Me.TbSetEnergyStep5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblDataPoints5
        '
        Me.LblDataPoints5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblDataPoints5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDataPoints5.Location = New System.Drawing.Point(210, 292)
        Me.LblDataPoints5.Name = "LblDataPoints5"
        Me.LblDataPoints5.Size = New System.Drawing.Size(45, 21)
        Me.LblDataPoints5.TabIndex = 19
        Me.LblDataPoints5.Text = "0000"
        Me.LblDataPoints5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButCheckIntE
        '
        Me.ButCheckIntE.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButCheckIntE.Location = New System.Drawing.Point(202, 332)
        Me.ButCheckIntE.Name = "ButCheckIntE"
        Me.ButCheckIntE.Size = New System.Drawing.Size(56, 23)
        Me.ButCheckIntE.TabIndex = 20
        Me.ButCheckIntE.Text = "check"
        Me.ButCheckIntE.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(55, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(119, 16)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Number of Blocks"
        '
        'CbNumberofBlocks
        '
        Me.CbNumberofBlocks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbNumberofBlocks.FormattingEnabled = True
        Me.CbNumberofBlocks.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.CbNumberofBlocks.Location = New System.Drawing.Point(180, 44)
        Me.CbNumberofBlocks.Name = "CbNumberofBlocks"
        Me.CbNumberofBlocks.Size = New System.Drawing.Size(46, 20)
        Me.CbNumberofBlocks.TabIndex = 22
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IntEnergyFileSaveToolStripBut})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(477, 25)
        Me.ToolStrip1.TabIndex = 23
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'IntEnergyFileSaveToolStripBut
        '
        Me.IntEnergyFileSaveToolStripBut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IntEnergyFileSaveToolStripBut.Image = CType(resources.GetObject("IntEnergyFileSaveToolStripBut.Image"), System.Drawing.Image)
        Me.IntEnergyFileSaveToolStripBut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IntEnergyFileSaveToolStripBut.Name = "IntEnergyFileSaveToolStripBut"
        Me.IntEnergyFileSaveToolStripBut.Size = New System.Drawing.Size(23, 22)
        Me.IntEnergyFileSaveToolStripBut.Text = "ToolStripButton1"
        '
        'ButSetIntE
        '
        Me.ButSetIntE.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButSetIntE.Location = New System.Drawing.Point(202, 361)
        Me.ButSetIntE.Name = "ButSetIntE"
        Me.ButSetIntE.Size = New System.Drawing.Size(56, 23)
        Me.ButSetIntE.TabIndex = 24
        Me.ButSetIntE.Text = "Set"
        Me.ButSetIntE.UseVisualStyleBackColor = True
        '
        'ButSaveIntE
        '
        Me.ButSaveIntE.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButSaveIntE.Location = New System.Drawing.Point(130, 361)
        Me.ButSaveIntE.Name = "ButSaveIntE"
        Me.ButSaveIntE.Size = New System.Drawing.Size(56, 23)
        Me.ButSaveIntE.TabIndex = 25
        Me.ButSaveIntE.Text = "Save"
        Me.ButSaveIntE.UseVisualStyleBackColor = True
        '
        'ButClose
        '
        Me.ButClose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButClose.Location = New System.Drawing.Point(18, 361)
        Me.ButClose.Name = "ButClose"
        Me.ButClose.Size = New System.Drawing.Size(56, 23)
        Me.ButClose.TabIndex = 26
        Me.ButClose.Text = "Close"
        Me.ButClose.UseVisualStyleBackColor = True
        '
        'SetIntEnergy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(477, 396)
        Me.Controls.Add(Me.ButClose)
        Me.Controls.Add(Me.ButSaveIntE)
        Me.Controls.Add(Me.ButSetIntE)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.CbNumberofBlocks)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ButCheckIntE)
        Me.Controls.Add(Me.LblDataPoints5)
        Me.Controls.Add(Me.TbSetEnergyStep5)
        Me.Controls.Add(Me.TbSetEnergy6)
        Me.Controls.Add(Me.TbIntEnergySet)
        Me.Controls.Add(Me.LblDataPoints4)
        Me.Controls.Add(Me.LblDataPoints3)
        Me.Controls.Add(Me.LblDataPoints2)
        Me.Controls.Add(Me.LblDataPoints1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TbSetEnergyStep4)
        Me.Controls.Add(Me.TbSetEnergy5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TbSetEnergyStep3)
        Me.Controls.Add(Me.TbSetEnergy4)
        Me.Controls.Add(Me.TbSetEnergyStep2)
        Me.Controls.Add(Me.TbSetEnergyStep1)
        Me.Controls.Add(Me.TbSetEnergy3)
        Me.Controls.Add(Me.TbSetEnergy2)
        Me.Controls.Add(Me.TbSetEnergy1)
        Me.Controls.Add(Me.Label1)
        Me.Name = "SetIntEnergy"
        Me.Text = "Set Energy steps for Interpolation"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TbSetEnergy1 As System.Windows.Forms.TextBox
    Friend WithEvents TbSetEnergy2 As System.Windows.Forms.TextBox
    Friend WithEvents TbSetEnergy3 As System.Windows.Forms.TextBox
    Friend WithEvents TbSetEnergyStep1 As System.Windows.Forms.TextBox
    Friend WithEvents TbSetEnergyStep2 As System.Windows.Forms.TextBox
    Friend WithEvents TbSetEnergy4 As System.Windows.Forms.TextBox
    Friend WithEvents TbSetEnergyStep3 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TbSetEnergy5 As System.Windows.Forms.TextBox
    Friend WithEvents TbSetEnergyStep4 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LblDataPoints1 As System.Windows.Forms.Label
    Friend WithEvents LblDataPoints2 As System.Windows.Forms.Label
    Friend WithEvents LblDataPoints3 As System.Windows.Forms.Label
    Friend WithEvents LblDataPoints4 As System.Windows.Forms.Label
    Friend WithEvents TbIntEnergySet As System.Windows.Forms.TextBox
    Friend WithEvents TbSetEnergy6 As System.Windows.Forms.TextBox
    Friend WithEvents TbSetEnergyStep5 As System.Windows.Forms.TextBox
    Friend WithEvents LblDataPoints5 As System.Windows.Forms.Label
    Friend WithEvents ButCheckIntE As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CbNumberofBlocks As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents IntEnergyFileSaveToolStripBut As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButSetIntE As System.Windows.Forms.Button
    Friend WithEvents ButSaveIntE As System.Windows.Forms.Button
    Friend WithEvents ButClose As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class

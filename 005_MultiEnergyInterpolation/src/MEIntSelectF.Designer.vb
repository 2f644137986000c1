<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MEIntSelectF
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GBInputFileFormat = New System.Windows.Forms.GroupBox()
        Me.GBFileConvert = New System.Windows.Forms.GroupBox()
        Me.CBEdge = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RButAngleObs = New System.Windows.Forms.RadioButton()
        Me.RButAngleCalc = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RButTrans = New System.Windows.Forms.RadioButton()
        Me.RButFluo = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CBAbsAtom = New System.Windows.Forms.ComboBox()
        Me.GBOutputFileFormat = New System.Windows.Forms.GroupBox()
        Me.RButSelectMtInputFormat = New System.Windows.Forms.RadioButton()
        Me.RButSelectRexInputFormat = New System.Windows.Forms.RadioButton()
        Me.RButSelectPFInputFormat = New System.Windows.Forms.RadioButton()
        Me.RButSelectMtOutPutFormat = New System.Windows.Forms.RadioButton()
        Me.RButSelectRexOutputFormat = New System.Windows.Forms.RadioButton()
        Me.RButSelectPFOutputFormat = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ButCancel = New System.Windows.Forms.Button()
        Me.ButSet = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.OptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EtoAConstanthcToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CBEtoAConstant = New System.Windows.Forms.ToolStripComboBox()
        Me.GBInputFileFormat.SuspendLayout()
        Me.GBFileConvert.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GBOutputFileFormat.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GBInputFileFormat
        '
        Me.GBInputFileFormat.Controls.Add(Me.RButSelectMtInputFormat)
        Me.GBInputFileFormat.Controls.Add(Me.RButSelectRexInputFormat)
        Me.GBInputFileFormat.Controls.Add(Me.RButSelectPFInputFormat)
        Me.GBInputFileFormat.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBInputFileFormat.Location = New System.Drawing.Point(12, 67)
        Me.GBInputFileFormat.Name = "GBInputFileFormat"
        Me.GBInputFileFormat.Size = New System.Drawing.Size(195, 97)
        Me.GBInputFileFormat.TabIndex = 0
        Me.GBInputFileFormat.TabStop = False
        Me.GBInputFileFormat.Text = "Input File "
        '
        'GBFileConvert
        '
        Me.GBFileConvert.Controls.Add(Me.CBEdge)
        Me.GBFileConvert.Controls.Add(Me.GroupBox2)
        Me.GBFileConvert.Controls.Add(Me.Label2)
        Me.GBFileConvert.Controls.Add(Me.GroupBox3)
        Me.GBFileConvert.Controls.Add(Me.Label1)
        Me.GBFileConvert.Controls.Add(Me.CBAbsAtom)
        Me.GBFileConvert.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBFileConvert.Location = New System.Drawing.Point(11, 190)
        Me.GBFileConvert.Name = "GBFileConvert"
        Me.GBFileConvert.Size = New System.Drawing.Size(442, 92)
        Me.GBFileConvert.TabIndex = 16
        Me.GBFileConvert.TabStop = False
        Me.GBFileConvert.Text = "Convert a PF Data (""I0,I vs Angle"" to ""Mt vs Energy"")"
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
        Me.Label2.Location = New System.Drawing.Point(37, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Edge:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RButTrans)
        Me.GroupBox3.Controls.Add(Me.RButFluo)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(147, 25)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(131, 61)
        Me.GroupBox3.TabIndex = 11
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Detection Mode"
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
        Me.Label1.Location = New System.Drawing.Point(9, 35)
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
        Me.CBAbsAtom.Items.AddRange(New Object() {"Li", "Be", "B", "C", "N", "O", "F", "Ne", "Na", "Mg", "Al", "Si", "P", "S", "Cl", "Ar", "K", "Ca", "Sc", "Ti", "V", "Cr", "Mn", "Fe", "Co", "Ni", "Cu", "Zn", "Ga", "Ge", "As", "Se", "Br", "Kr", "Rb", "Sr", "Y", "Zr", "Nb", "Mo", "Tc", "Ru", "Rh", "Pd", "Ag", "Cd", "In", "Sn", "Sb", "Te", "I", "Xe", "Cs", "Ba", "Hf", "Ta", "W", "Re", "Os", "Ir", "Pt", "Au", "Hg", "Tl", "Pb", "Bi", "Po", "At", "Rn", "Fr", "Ra", "La", "Ce", "Pr", "Nd", "Pm", "Sm", "Eu", "Gd", "Tb", "Dy", "Ho", "Er", "Tm", "Yb", "Lu", "Ac", "Th", "Pa", "U", "Np", "Pu", "Am", "Cm", "Bk", "Cf", "Es", "Fm", "Md", "No", "Lr", "Rf", "Db", "Sg", "Bh", "Hs", "Mt", "Ds", "Rg", "Uub", "Uut", "Uuq", "Uup", "Uuh", "Uus", "Uuo"})
        Me.CBAbsAtom.Location = New System.Drawing.Point(81, 32)
        Me.CBAbsAtom.Name = "CBAbsAtom"
        Me.CBAbsAtom.Size = New System.Drawing.Size(46, 24)
        Me.CBAbsAtom.TabIndex = 4
        '
        'GBOutputFileFormat
        '
        Me.GBOutputFileFormat.Controls.Add(Me.RButSelectMtOutPutFormat)
        Me.GBOutputFileFormat.Controls.Add(Me.RButSelectRexOutputFormat)
        Me.GBOutputFileFormat.Controls.Add(Me.RButSelectPFOutputFormat)
        Me.GBOutputFileFormat.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBOutputFileFormat.Location = New System.Drawing.Point(259, 67)
        Me.GBOutputFileFormat.Name = "GBOutputFileFormat"
        Me.GBOutputFileFormat.Size = New System.Drawing.Size(195, 97)
        Me.GBOutputFileFormat.TabIndex = 17
        Me.GBOutputFileFormat.TabStop = False
        Me.GBOutputFileFormat.Text = "Output File "
        '
        'RButSelectMtInputFormat
        '
        Me.RButSelectMtInputFormat.AutoSize = True
        Me.RButSelectMtInputFormat.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButSelectMtInputFormat.Location = New System.Drawing.Point(6, 21)
        Me.RButSelectMtInputFormat.Name = "RButSelectMtInputFormat"
        Me.RButSelectMtInputFormat.Size = New System.Drawing.Size(159, 22)
        Me.RButSelectMtInputFormat.TabIndex = 20
        Me.RButSelectMtInputFormat.TabStop = True
        Me.RButSelectMtInputFormat.Text = "Absorbance ( *.mt )"
        Me.RButSelectMtInputFormat.UseVisualStyleBackColor = True
        '
        'RButSelectRexInputFormat
        '
        Me.RButSelectRexInputFormat.AutoSize = True
        Me.RButSelectRexInputFormat.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButSelectRexInputFormat.Location = New System.Drawing.Point(6, 42)
        Me.RButSelectRexInputFormat.Name = "RButSelectRexInputFormat"
        Me.RButSelectRexInputFormat.Size = New System.Drawing.Size(168, 22)
        Me.RButSelectRexInputFormat.TabIndex = 19
        Me.RButSelectRexInputFormat.TabStop = True
        Me.RButSelectRexInputFormat.Text = "Rex Format  ( *.ex3 )"
        Me.RButSelectRexInputFormat.UseVisualStyleBackColor = True
        '
        'RButSelectPFInputFormat
        '
        Me.RButSelectPFInputFormat.AutoSize = True
        Me.RButSelectPFInputFormat.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButSelectPFInputFormat.Location = New System.Drawing.Point(6, 64)
        Me.RButSelectPFInputFormat.Name = "RButSelectPFInputFormat"
        Me.RButSelectPFInputFormat.Size = New System.Drawing.Size(184, 22)
        Me.RButSelectPFInputFormat.TabIndex = 18
        Me.RButSelectPFInputFormat.TabStop = True
        Me.RButSelectPFInputFormat.Text = "PF Format    ( *.qd, *.* )"
        Me.RButSelectPFInputFormat.UseVisualStyleBackColor = True
        '
        'RButSelectMtOutPutFormat
        '
        Me.RButSelectMtOutPutFormat.AutoSize = True
        Me.RButSelectMtOutPutFormat.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButSelectMtOutPutFormat.Location = New System.Drawing.Point(10, 21)
        Me.RButSelectMtOutPutFormat.Name = "RButSelectMtOutPutFormat"
        Me.RButSelectMtOutPutFormat.Size = New System.Drawing.Size(159, 22)
        Me.RButSelectMtOutPutFormat.TabIndex = 23
        Me.RButSelectMtOutPutFormat.TabStop = True
        Me.RButSelectMtOutPutFormat.Text = "Absorbance ( *.mt )"
        Me.RButSelectMtOutPutFormat.UseVisualStyleBackColor = True
        '
        'RButSelectRexOutputFormat
        '
        Me.RButSelectRexOutputFormat.AutoSize = True
        Me.RButSelectRexOutputFormat.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButSelectRexOutputFormat.Location = New System.Drawing.Point(10, 42)
        Me.RButSelectRexOutputFormat.Name = "RButSelectRexOutputFormat"
        Me.RButSelectRexOutputFormat.Size = New System.Drawing.Size(168, 22)
        Me.RButSelectRexOutputFormat.TabIndex = 22
        Me.RButSelectRexOutputFormat.TabStop = True
        Me.RButSelectRexOutputFormat.Text = "Rex Format  ( *.ex3 )"
        Me.RButSelectRexOutputFormat.UseVisualStyleBackColor = True
        '
        'RButSelectPFOutputFormat
        '
        Me.RButSelectPFOutputFormat.AutoSize = True
        Me.RButSelectPFOutputFormat.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RButSelectPFOutputFormat.Location = New System.Drawing.Point(10, 64)
        Me.RButSelectPFOutputFormat.Name = "RButSelectPFOutputFormat"
        Me.RButSelectPFOutputFormat.Size = New System.Drawing.Size(160, 22)
        Me.RButSelectPFOutputFormat.TabIndex = 21
        Me.RButSelectPFOutputFormat.TabStop = True
        Me.RButSelectPFOutputFormat.Text = "PF Format    ( *.qd )"
        Me.RButSelectPFOutputFormat.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(23, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(414, 22)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Select the "" Input "" and "" Output "" file format"
        '
        'ButCancel
        '
        Me.ButCancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButCancel.Location = New System.Drawing.Point(12, 308)
        Me.ButCancel.Name = "ButCancel"
        Me.ButCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButCancel.TabIndex = 19
        Me.ButCancel.Text = "Cancel"
        Me.ButCancel.UseVisualStyleBackColor = True
        '
        'ButSet
        '
        Me.ButSet.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButSet.Location = New System.Drawing.Point(378, 308)
        Me.ButSet.Name = "ButSet"
        Me.ButSet.Size = New System.Drawing.Size(75, 23)
        Me.ButSet.TabIndex = 20
        Me.ButSet.Text = "Set"
        Me.ButSet.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(466, 24)
        Me.MenuStrip1.TabIndex = 21
        Me.MenuStrip1.Text = "MenuStrip1"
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
        'MDSSelectF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(466, 355)
        Me.Controls.Add(Me.ButSet)
        Me.Controls.Add(Me.ButCancel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GBOutputFileFormat)
        Me.Controls.Add(Me.GBFileConvert)
        Me.Controls.Add(Me.GBInputFileFormat)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MDSSelectF"
        Me.Text = "File Format Selection"
        Me.GBInputFileFormat.ResumeLayout(False)
        Me.GBInputFileFormat.PerformLayout()
        Me.GBFileConvert.ResumeLayout(False)
        Me.GBFileConvert.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GBOutputFileFormat.ResumeLayout(False)
        Me.GBOutputFileFormat.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GBInputFileFormat As System.Windows.Forms.GroupBox
    Friend WithEvents GBFileConvert As System.Windows.Forms.GroupBox
    Friend WithEvents CBEdge As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RButAngleObs As System.Windows.Forms.RadioButton
    Friend WithEvents RButAngleCalc As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RButTrans As System.Windows.Forms.RadioButton
    Friend WithEvents RButFluo As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CBAbsAtom As System.Windows.Forms.ComboBox
    Friend WithEvents RButSelectMtInputFormat As System.Windows.Forms.RadioButton
    Friend WithEvents RButSelectRexInputFormat As System.Windows.Forms.RadioButton
    Friend WithEvents RButSelectPFInputFormat As System.Windows.Forms.RadioButton
    Friend WithEvents GBOutputFileFormat As System.Windows.Forms.GroupBox
    Friend WithEvents RButSelectMtOutPutFormat As System.Windows.Forms.RadioButton
    Friend WithEvents RButSelectRexOutputFormat As System.Windows.Forms.RadioButton
    Friend WithEvents RButSelectPFOutputFormat As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ButCancel As System.Windows.Forms.Button
    Friend WithEvents ButSet As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents OptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EtoAConstanthcToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CBEtoAConstant As System.Windows.Forms.ToolStripComboBox
End Class

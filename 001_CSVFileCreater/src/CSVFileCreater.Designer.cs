namespace CSVFileCreater
{
    partial class CSVFileCreater
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        private void InitializeComponent()
        {
            this.GBReadFileName = new System.Windows.Forms.GroupBox();
            this.Label12 = new System.Windows.Forms.Label();
            this.CbFileExtension = new System.Windows.Forms.ComboBox();
            this.Label3 = new System.Windows.Forms.Label();
            this.TbBackIdentifier = new System.Windows.Forms.TextBox();
            this.Label2 = new System.Windows.Forms.Label();
            this.TbFrontIdentifier = new System.Windows.Forms.TextBox();
            this.Label1 = new System.Windows.Forms.Label();
            this.GBQCFile = new System.Windows.Forms.GroupBox();
            this.LblTotalDataNumber = new System.Windows.Forms.Label();
            this.Label11 = new System.Windows.Forms.Label();
            this.TbQCRep = new System.Windows.Forms.TextBox();
            this.Label10 = new System.Windows.Forms.Label();
            this.Label9 = new System.Windows.Forms.Label();
            this.Label8 = new System.Windows.Forms.Label();
            this.TbQCEndTime = new System.Windows.Forms.TextBox();
            this.TbQCStartTime = new System.Windows.Forms.TextBox();
            this.ButSortFile = new System.Windows.Forms.Button();
            this.ButAddQCFile = new System.Windows.Forms.Button();
            this.TbQCFileNames = new System.Windows.Forms.TextBox();
            this.ButSelectQCFile = new System.Windows.Forms.Button();
            this.GBStartTime = new System.Windows.Forms.GroupBox();
            this.NudStartSec = new System.Windows.Forms.NumericUpDown();
            this.Label7 = new System.Windows.Forms.Label();
            this.NudStartMin = new System.Windows.Forms.NumericUpDown();
            this.Label6 = new System.Windows.Forms.Label();
            this.NudStartHour = new System.Windows.Forms.NumericUpDown();
            this.NudStartDay = new System.Windows.Forms.NumericUpDown();
            this.NudStartMonth = new System.Windows.Forms.NumericUpDown();
            this.Label5 = new System.Windows.Forms.Label();
            this.Label4 = new System.Windows.Forms.Label();
            this.TbStartYear = new System.Windows.Forms.TextBox();
            this.RButDefineStartTime = new System.Windows.Forms.RadioButton();
            this.TbDefaultStartTime = new System.Windows.Forms.TextBox();
            this.RButDefaultStartTime = new System.Windows.Forms.RadioButton();
            this.GBRex = new System.Windows.Forms.GroupBox();
            this.Label14 = new System.Windows.Forms.Label();
            this.CbSelectRexData = new System.Windows.Forms.ComboBox();
            this.GBOutPutFile = new System.Windows.Forms.GroupBox();
            this.RButGnuplot = new System.Windows.Forms.RadioButton();
            this.RButCSVFormat = new System.Windows.Forms.RadioButton();
            this.GBTimeScale = new System.Windows.Forms.GroupBox();
            this.RButHr = new System.Windows.Forms.RadioButton();
            this.RButMin = new System.Windows.Forms.RadioButton();
            this.RButSec = new System.Windows.Forms.RadioButton();
            this.TbFileCreateLog = new System.Windows.Forms.TextBox();
            this.Label13 = new System.Windows.Forms.Label();
            this.ButSetFileName = new System.Windows.Forms.Button();
            this.GBSetFileName = new System.Windows.Forms.GroupBox();
            this.NudMaxDataNumber = new System.Windows.Forms.NumericUpDown();
            this.CBMaxDataNumber = new System.Windows.Forms.CheckBox();
            this.ButCreateFile = new System.Windows.Forms.Button();
            this.TbSaveFileName = new System.Windows.Forms.TextBox();
            this.SaveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
            this.OpenFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.ProgBar = new System.Windows.Forms.ProgressBar();
            this.GBReadFileName.SuspendLayout();
            this.GBQCFile.SuspendLayout();
            this.GBStartTime.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.NudStartSec)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.NudStartMin)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.NudStartHour)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.NudStartDay)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.NudStartMonth)).BeginInit();
            this.GBRex.SuspendLayout();
            this.GBOutPutFile.SuspendLayout();
            this.GBTimeScale.SuspendLayout();
            this.GBSetFileName.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.NudMaxDataNumber)).BeginInit();
            this.SuspendLayout();
            // 
            // GBReadFileName
            // 
            this.GBReadFileName.Controls.Add(this.Label12);
            this.GBReadFileName.Controls.Add(this.CbFileExtension);
            this.GBReadFileName.Controls.Add(this.Label3);
            this.GBReadFileName.Controls.Add(this.TbBackIdentifier);
            this.GBReadFileName.Controls.Add(this.Label2);
            this.GBReadFileName.Controls.Add(this.TbFrontIdentifier);
            this.GBReadFileName.Controls.Add(this.Label1);
            this.GBReadFileName.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.GBReadFileName.Location = new System.Drawing.Point(12, 188);
            this.GBReadFileName.Name = "GBReadFileName";
            this.GBReadFileName.Size = new System.Drawing.Size(625, 71);
            this.GBReadFileName.TabIndex = 0;
            this.GBReadFileName.TabStop = false;
            this.GBReadFileName.Text = "FileName";
            // 
            // Label12
            // 
            this.Label12.AutoSize = true;
            this.Label12.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Label12.Location = new System.Drawing.Point(187, 46);
            this.Label12.Name = "Label12";
            this.Label12.Size = new System.Drawing.Size(263, 16);
            this.Label12.TabIndex = 5;
            this.Label12.Text = "* QXAFS-Data = \"Original File Name\".qd";
            // 
            // CbFileExtension
            // 
            this.CbFileExtension.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.CbFileExtension.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.CbFileExtension.FormattingEnabled = true;
            this.CbFileExtension.Items.AddRange(new object[] {
            ".ex3",
            ".mt",
            ".rex"});
            this.CbFileExtension.Location = new System.Drawing.Point(548, 14);
            this.CbFileExtension.Name = "CbFileExtension";
            this.CbFileExtension.Size = new System.Drawing.Size(62, 24);
            this.CbFileExtension.TabIndex = 4;
            this.CbFileExtension.SelectedIndexChanged += new System.EventHandler(this.CbFileExtension_SelectedIndexChanged);
            // 
            // Label3
            // 
            this.Label3.AutoSize = true;
            this.Label3.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Label3.Location = new System.Drawing.Point(526, 19);
            this.Label3.Name = "Label3";
            this.Label3.Size = new System.Drawing.Size(16, 16);
            this.Label3.TabIndex = 3;
            this.Label3.Text = "+";
            // 
            // TbBackIdentifier
            // 
            this.TbBackIdentifier.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.TbBackIdentifier.Location = new System.Drawing.Point(410, 16);
            this.TbBackIdentifier.Name = "TbBackIdentifier";
            this.TbBackIdentifier.Size = new System.Drawing.Size(110, 22);
            this.TbBackIdentifier.TabIndex = 2;
            // 
            // Label2
            // 
            this.Label2.AutoSize = true;
            this.Label2.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Label2.Location = new System.Drawing.Point(240, 19);
            this.Label2.Name = "Label2";
            this.Label2.Size = new System.Drawing.Size(164, 16);
            this.Label2.TabIndex = 1;
            this.Label2.Text = "+ \"Original File Name\" +";
            // 
            // TbFrontIdentifier
            // 
            this.TbFrontIdentifier.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.TbFrontIdentifier.Location = new System.Drawing.Point(130, 16);
            this.TbFrontIdentifier.Name = "TbFrontIdentifier";
            this.TbFrontIdentifier.Size = new System.Drawing.Size(104, 22);
            this.TbFrontIdentifier.TabIndex = 1;
            // 
            // Label1
            // 
            this.Label1.AutoSize = true;
            this.Label1.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Label1.Location = new System.Drawing.Point(6, 19);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(123, 16);
            this.Label1.TabIndex = 0;
            this.Label1.Text = "Input File Names :";
            // 
            // GBQCFile
            // 
            this.GBQCFile.Controls.Add(this.LblTotalDataNumber);
            this.GBQCFile.Controls.Add(this.Label11);
            this.GBQCFile.Controls.Add(this.TbQCRep);
            this.GBQCFile.Controls.Add(this.Label10);
            this.GBQCFile.Controls.Add(this.Label9);
            this.GBQCFile.Controls.Add(this.Label8);
            this.GBQCFile.Controls.Add(this.TbQCEndTime);
            this.GBQCFile.Controls.Add(this.TbQCStartTime);
            this.GBQCFile.Controls.Add(this.ButSortFile);
            this.GBQCFile.Controls.Add(this.ButAddQCFile);
            this.GBQCFile.Controls.Add(this.TbQCFileNames);
            this.GBQCFile.Controls.Add(this.ButSelectQCFile);
            this.GBQCFile.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.GBQCFile.Location = new System.Drawing.Point(12, 12);
            this.GBQCFile.Name = "GBQCFile";
            this.GBQCFile.Size = new System.Drawing.Size(625, 170);
            this.GBQCFile.TabIndex = 1;
            this.GBQCFile.TabStop = false;
            this.GBQCFile.Text = "Select \".qc\" Files";
            // 
            // LblTotalDataNumber
            // 
            this.LblTotalDataNumber.AutoSize = true;
            this.LblTotalDataNumber.Location = new System.Drawing.Point(364, 24);
            this.LblTotalDataNumber.Name = "LblTotalDataNumber";
            this.LblTotalDataNumber.Size = new System.Drawing.Size(187, 16);
            this.LblTotalDataNumber.TabIndex = 46;
            this.LblTotalDataNumber.Text = "Total data number is ******** ";
            // 
            // Label11
            // 
            this.Label11.AutoSize = true;
            this.Label11.Location = new System.Drawing.Point(569, 50);
            this.Label11.Name = "Label11";
            this.Label11.Size = new System.Drawing.Size(33, 16);
            this.Label11.TabIndex = 45;
            this.Label11.Text = "Rep";
            // 
            // TbQCRep
            // 
            this.TbQCRep.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.TbQCRep.Location = new System.Drawing.Point(561, 69);
            this.TbQCRep.Multiline = true;
            this.TbQCRep.Name = "TbQCRep";
            this.TbQCRep.ReadOnly = true;
            this.TbQCRep.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.TbQCRep.Size = new System.Drawing.Size(55, 90);
            this.TbQCRep.TabIndex = 44;
            this.TbQCRep.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.TbQCRep.WordWrap = false;
            // 
            // Label10
            // 
            this.Label10.AutoSize = true;
            this.Label10.Location = new System.Drawing.Point(407, 50);
            this.Label10.Name = "Label10";
            this.Label10.Size = new System.Drawing.Size(148, 16);
            this.Label10.TabIndex = 43;
            this.Label10.Text = "End Time of lasｔ Scan";
            // 
            // Label9
            // 
            this.Label9.AutoSize = true;
            this.Label9.Location = new System.Drawing.Point(246, 50);
            this.Label9.Name = "Label9";
            this.Label9.Size = new System.Drawing.Size(147, 16);
            this.Label9.TabIndex = 42;
            this.Label9.Text = "Start Time of 1st Scan";
            // 
            // Label8
            // 
            this.Label8.AutoSize = true;
            this.Label8.Location = new System.Drawing.Point(34, 50);
            this.Label8.Name = "Label8";
            this.Label8.Size = new System.Drawing.Size(191, 16);
            this.Label8.TabIndex = 3;
            this.Label8.Text = "QC File Name (max 100 files)";
            // 
            // TbQCEndTime
            // 
            this.TbQCEndTime.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.TbQCEndTime.Location = new System.Drawing.Point(402, 69);
            this.TbQCEndTime.Multiline = true;
            this.TbQCEndTime.Name = "TbQCEndTime";
            this.TbQCEndTime.ReadOnly = true;
            this.TbQCEndTime.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.TbQCEndTime.Size = new System.Drawing.Size(153, 90);
            this.TbQCEndTime.TabIndex = 41;
            this.TbQCEndTime.WordWrap = false;
            // 
            // TbQCStartTime
            // 
            this.TbQCStartTime.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.TbQCStartTime.Location = new System.Drawing.Point(245, 69);
            this.TbQCStartTime.Multiline = true;
            this.TbQCStartTime.Name = "TbQCStartTime";
            this.TbQCStartTime.ReadOnly = true;
            this.TbQCStartTime.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.TbQCStartTime.Size = new System.Drawing.Size(153, 90);
            this.TbQCStartTime.TabIndex = 40;
            this.TbQCStartTime.WordWrap = false;
            // 
            // ButSortFile
            // 
            this.ButSortFile.Location = new System.Drawing.Point(161, 21);
            this.ButSortFile.Name = "ButSortFile";
            this.ButSortFile.Size = new System.Drawing.Size(71, 23);
            this.ButSortFile.TabIndex = 39;
            this.ButSortFile.Text = "Sort";
            this.ButSortFile.UseVisualStyleBackColor = true;
            this.ButSortFile.Click += new System.EventHandler(this.ButSortFile_Click);
            // 
            // ButAddQCFile
            // 
            this.ButAddQCFile.Location = new System.Drawing.Point(84, 21);
            this.ButAddQCFile.Name = "ButAddQCFile";
            this.ButAddQCFile.Size = new System.Drawing.Size(71, 23);
            this.ButAddQCFile.TabIndex = 38;
            this.ButAddQCFile.Text = "Add";
            this.ButAddQCFile.UseVisualStyleBackColor = true;
            this.ButAddQCFile.Click += new System.EventHandler(this.ButAddQCFile_Click);
            // 
            // TbQCFileNames
            // 
            this.TbQCFileNames.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.TbQCFileNames.Location = new System.Drawing.Point(9, 69);
            this.TbQCFileNames.Multiline = true;
            this.TbQCFileNames.Name = "TbQCFileNames";
            this.TbQCFileNames.ReadOnly = true;
            this.TbQCFileNames.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.TbQCFileNames.Size = new System.Drawing.Size(229, 90);
            this.TbQCFileNames.TabIndex = 37;
            this.TbQCFileNames.WordWrap = false;
            // 
            // ButSelectQCFile
            // 
            this.ButSelectQCFile.Location = new System.Drawing.Point(6, 21);
            this.ButSelectQCFile.Name = "ButSelectQCFile";
            this.ButSelectQCFile.Size = new System.Drawing.Size(71, 23);
            this.ButSelectQCFile.TabIndex = 0;
            this.ButSelectQCFile.Text = "Select";
            this.ButSelectQCFile.UseVisualStyleBackColor = true;
            this.ButSelectQCFile.Click += new System.EventHandler(this.ButSelectQCFile_Click);
            // 
            // GBStartTime
            // 
            this.GBStartTime.Controls.Add(this.NudStartSec);
            this.GBStartTime.Controls.Add(this.Label7);
            this.GBStartTime.Controls.Add(this.NudStartMin);
            this.GBStartTime.Controls.Add(this.Label6);
            this.GBStartTime.Controls.Add(this.NudStartHour);
            this.GBStartTime.Controls.Add(this.NudStartDay);
            this.GBStartTime.Controls.Add(this.NudStartMonth);
            this.GBStartTime.Controls.Add(this.Label5);
            this.GBStartTime.Controls.Add(this.Label4);
            this.GBStartTime.Controls.Add(this.TbStartYear);
            this.GBStartTime.Controls.Add(this.RButDefineStartTime);
            this.GBStartTime.Controls.Add(this.TbDefaultStartTime);
            this.GBStartTime.Controls.Add(this.RButDefaultStartTime);
            this.GBStartTime.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.GBStartTime.Location = new System.Drawing.Point(12, 265);
            this.GBStartTime.Name = "GBStartTime";
            this.GBStartTime.Size = new System.Drawing.Size(625, 77);
            this.GBStartTime.TabIndex = 2;
            this.GBStartTime.TabStop = false;
            this.GBStartTime.Text = "Start Time";
            // 
            // NudStartSec
            // 
            this.NudStartSec.Location = new System.Drawing.Point(489, 51);
            this.NudStartSec.Maximum = new decimal(new int[] {
            59,
            0,
            0,
            0});
            this.NudStartSec.Name = "NudStartSec";
            this.NudStartSec.Size = new System.Drawing.Size(37, 22);
            this.NudStartSec.TabIndex = 13;
            this.NudStartSec.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.NudStartSec.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
            // 
            // Label7
            // 
            this.Label7.AutoSize = true;
            this.Label7.Location = new System.Drawing.Point(471, 55);
            this.Label7.Name = "Label7";
            this.Label7.Size = new System.Drawing.Size(12, 16);
            this.Label7.TabIndex = 12;
            this.Label7.Text = ":";
            // 
            // NudStartMin
            // 
            this.NudStartMin.Location = new System.Drawing.Point(428, 51);
            this.NudStartMin.Maximum = new decimal(new int[] {
            59,
            0,
            0,
            0});
            this.NudStartMin.Name = "NudStartMin";
            this.NudStartMin.Size = new System.Drawing.Size(37, 22);
            this.NudStartMin.TabIndex = 11;
            this.NudStartMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.NudStartMin.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
            // 
            // Label6
            // 
            this.Label6.AutoSize = true;
            this.Label6.Location = new System.Drawing.Point(410, 53);
            this.Label6.Name = "Label6";
            this.Label6.Size = new System.Drawing.Size(12, 16);
            this.Label6.TabIndex = 10;
            this.Label6.Text = ":";
            // 
            // NudStartHour
            // 
            this.NudStartHour.Location = new System.Drawing.Point(367, 51);
            this.NudStartHour.Maximum = new decimal(new int[] {
            23,
            0,
            0,
            0});
            this.NudStartHour.Name = "NudStartHour";
            this.NudStartHour.Size = new System.Drawing.Size(37, 22);
            this.NudStartHour.TabIndex = 9;
            this.NudStartHour.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.NudStartHour.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
            // 
            // NudStartDay
            // 
            this.NudStartDay.Location = new System.Drawing.Point(306, 51);
            this.NudStartDay.Maximum = new decimal(new int[] {
            31,
            0,
            0,
            0});
            this.NudStartDay.Name = "NudStartDay";
            this.NudStartDay.Size = new System.Drawing.Size(37, 22);
            this.NudStartDay.TabIndex = 8;
            this.NudStartDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.NudStartDay.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
            // 
            // NudStartMonth
            // 
            this.NudStartMonth.Location = new System.Drawing.Point(245, 51);
            this.NudStartMonth.Maximum = new decimal(new int[] {
            12,
            0,
            0,
            0});
            this.NudStartMonth.Name = "NudStartMonth";
            this.NudStartMonth.Size = new System.Drawing.Size(37, 22);
            this.NudStartMonth.TabIndex = 7;
            this.NudStartMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.NudStartMonth.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
            // 
            // Label5
            // 
            this.Label5.AutoSize = true;
            this.Label5.Location = new System.Drawing.Point(288, 53);
            this.Label5.Name = "Label5";
            this.Label5.Size = new System.Drawing.Size(12, 16);
            this.Label5.TabIndex = 6;
            this.Label5.Text = "/";
            // 
            // Label4
            // 
            this.Label4.AutoSize = true;
            this.Label4.Location = new System.Drawing.Point(231, 53);
            this.Label4.Name = "Label4";
            this.Label4.Size = new System.Drawing.Size(12, 16);
            this.Label4.TabIndex = 5;
            this.Label4.Text = "/";
            // 
            // TbStartYear
            // 
            this.TbStartYear.Location = new System.Drawing.Point(190, 51);
            this.TbStartYear.Name = "TbStartYear";
            this.TbStartYear.Size = new System.Drawing.Size(35, 22);
            this.TbStartYear.TabIndex = 4;
            this.TbStartYear.Text = "0000";
            // 
            // RButDefineStartTime
            // 
            this.RButDefineStartTime.AutoSize = true;
            this.RButDefineStartTime.Location = new System.Drawing.Point(18, 51);
            this.RButDefineStartTime.Name = "RButDefineStartTime";
            this.RButDefineStartTime.Size = new System.Drawing.Size(137, 20);
            this.RButDefineStartTime.TabIndex = 3;
            this.RButDefineStartTime.TabStop = true;
            this.RButDefineStartTime.Text = "Define Start Time";
            this.RButDefineStartTime.UseVisualStyleBackColor = true;
            this.RButDefineStartTime.CheckedChanged += new System.EventHandler(this.RButDefineStartTime_CheckedChanged);
            // 
            // TbDefaultStartTime
            // 
            this.TbDefaultStartTime.Location = new System.Drawing.Point(190, 21);
            this.TbDefaultStartTime.Name = "TbDefaultStartTime";
            this.TbDefaultStartTime.ReadOnly = true;
            this.TbDefaultStartTime.Size = new System.Drawing.Size(127, 22);
            this.TbDefaultStartTime.TabIndex = 1;
            this.TbDefaultStartTime.Text = "0000/00/00 00:00:00";
            // 
            // RButDefaultStartTime
            // 
            this.RButDefaultStartTime.AutoSize = true;
            this.RButDefaultStartTime.Location = new System.Drawing.Point(18, 21);
            this.RButDefaultStartTime.Name = "RButDefaultStartTime";
            this.RButDefaultStartTime.Size = new System.Drawing.Size(166, 20);
            this.RButDefaultStartTime.TabIndex = 0;
            this.RButDefaultStartTime.TabStop = true;
            this.RButDefaultStartTime.Text = "Start Time of 1 st scan";
            this.RButDefaultStartTime.UseVisualStyleBackColor = true;
            this.RButDefaultStartTime.CheckedChanged += new System.EventHandler(this.RButDefaultStartTime_CheckedChanged);
            // 
            // GBRex
            // 
            this.GBRex.Controls.Add(this.Label14);
            this.GBRex.Controls.Add(this.CbSelectRexData);
            this.GBRex.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.GBRex.Location = new System.Drawing.Point(13, 348);
            this.GBRex.Name = "GBRex";
            this.GBRex.Size = new System.Drawing.Size(624, 64);
            this.GBRex.TabIndex = 3;
            this.GBRex.TabStop = false;
            this.GBRex.Text = "Rex";
            // 
            // Label14
            // 
            this.Label14.AutoSize = true;
            this.Label14.Location = new System.Drawing.Point(8, 29);
            this.Label14.Name = "Label14";
            this.Label14.Size = new System.Drawing.Size(120, 16);
            this.Label14.TabIndex = 1;
            this.Label14.Text = "Input Data Type : ";
            // 
            // CbSelectRexData
            // 
            this.CbSelectRexData.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.CbSelectRexData.FormattingEnabled = true;
            this.CbSelectRexData.Items.AddRange(new object[] {
            "EX ( Energy, Mt )",
            "BG ( Energy , Mt )",
            "BG ( Energy , M0 )",
            "BG ( Energy , BG )",
            "BG ( Energy , Mt-BG )",
            "XI  ( k , chi )",
            "ED ( k , k^n*chi )",
            "FT ( R , Re )",
            "FT ( R , Im )",
            "FT ( R , Power )",
            "CF ( k , k^n*chi_Obs )",
            "CF ( k , k^n*chi_Cal )",
            "AFT ( R , Re )",
            "AFT ( R , Im )",
            "AFT ( R , Power )"});
            this.CbSelectRexData.Location = new System.Drawing.Point(129, 26);
            this.CbSelectRexData.Name = "CbSelectRexData";
            this.CbSelectRexData.Size = new System.Drawing.Size(385, 24);
            this.CbSelectRexData.TabIndex = 0;
            this.CbSelectRexData.SelectedIndexChanged += new System.EventHandler(this.CbSelectRexData_SelectedIndexChanged);
            // 
            // GBOutPutFile
            // 
            this.GBOutPutFile.Controls.Add(this.RButGnuplot);
            this.GBOutPutFile.Controls.Add(this.RButCSVFormat);
            this.GBOutPutFile.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.GBOutPutFile.Location = new System.Drawing.Point(159, 418);
            this.GBOutPutFile.Name = "GBOutPutFile";
            this.GBOutPutFile.Size = new System.Drawing.Size(154, 74);
            this.GBOutPutFile.TabIndex = 4;
            this.GBOutPutFile.TabStop = false;
            this.GBOutPutFile.Text = "Output File Format";
            // 
            // RButGnuplot
            // 
            this.RButGnuplot.AutoSize = true;
            this.RButGnuplot.Location = new System.Drawing.Point(17, 47);
            this.RButGnuplot.Name = "RButGnuplot";
            this.RButGnuplot.Size = new System.Drawing.Size(74, 20);
            this.RButGnuplot.TabIndex = 1;
            this.RButGnuplot.TabStop = true;
            this.RButGnuplot.Text = "gnuplot";
            this.RButGnuplot.UseVisualStyleBackColor = true;
            this.RButGnuplot.CheckedChanged += new System.EventHandler(this.RButGnuplot_CheckedChanged);
            // 
            // RButCSVFormat
            // 
            this.RButCSVFormat.AutoSize = true;
            this.RButCSVFormat.Location = new System.Drawing.Point(17, 21);
            this.RButCSVFormat.Name = "RButCSVFormat";
            this.RButCSVFormat.Size = new System.Drawing.Size(102, 20);
            this.RButCSVFormat.TabIndex = 0;
            this.RButCSVFormat.TabStop = true;
            this.RButCSVFormat.Text = "CSV Format";
            this.RButCSVFormat.UseVisualStyleBackColor = true;
            this.RButCSVFormat.CheckedChanged += new System.EventHandler(this.RButCSVFormat_CheckedChanged);
            // 
            // GBTimeScale
            // 
            this.GBTimeScale.Controls.Add(this.RButHr);
            this.GBTimeScale.Controls.Add(this.RButMin);
            this.GBTimeScale.Controls.Add(this.RButSec);
            this.GBTimeScale.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.GBTimeScale.Location = new System.Drawing.Point(13, 418);
            this.GBTimeScale.Name = "GBTimeScale";
            this.GBTimeScale.Size = new System.Drawing.Size(140, 99);
            this.GBTimeScale.TabIndex = 5;
            this.GBTimeScale.TabStop = false;
            this.GBTimeScale.Text = "Time Scale";
            // 
            // RButHr
            // 
            this.RButHr.AutoSize = true;
            this.RButHr.Location = new System.Drawing.Point(6, 73);
            this.RButHr.Name = "RButHr";
            this.RButHr.Size = new System.Drawing.Size(39, 20);
            this.RButHr.TabIndex = 6;
            this.RButHr.TabStop = true;
            this.RButHr.Text = "hr";
            this.RButHr.UseVisualStyleBackColor = true;
            this.RButHr.CheckedChanged += new System.EventHandler(this.RButHr_CheckedChanged);
            // 
            // RButMin
            // 
            this.RButMin.AutoSize = true;
            this.RButMin.Location = new System.Drawing.Point(6, 47);
            this.RButMin.Name = "RButMin";
            this.RButMin.Size = new System.Drawing.Size(50, 20);
            this.RButMin.TabIndex = 1;
            this.RButMin.TabStop = true;
            this.RButMin.Text = "min";
            this.RButMin.UseVisualStyleBackColor = true;
            this.RButMin.CheckedChanged += new System.EventHandler(this.RButMin_CheckedChanged);
            // 
            // RButSec
            // 
            this.RButSec.AutoSize = true;
            this.RButSec.Location = new System.Drawing.Point(6, 21);
            this.RButSec.Name = "RButSec";
            this.RButSec.Size = new System.Drawing.Size(47, 20);
            this.RButSec.TabIndex = 0;
            this.RButSec.TabStop = true;
            this.RButSec.Text = "sec";
            this.RButSec.UseVisualStyleBackColor = true;
            this.RButSec.CheckedChanged += new System.EventHandler(this.RButSec_CheckedChanged);
            // 
            // TbFileCreateLog
            // 
            this.TbFileCreateLog.Location = new System.Drawing.Point(643, 33);
            this.TbFileCreateLog.Multiline = true;
            this.TbFileCreateLog.Name = "TbFileCreateLog";
            this.TbFileCreateLog.ReadOnly = true;
            this.TbFileCreateLog.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.TbFileCreateLog.Size = new System.Drawing.Size(398, 595);
            this.TbFileCreateLog.TabIndex = 6;
            this.TbFileCreateLog.WordWrap = false;
            // 
            // Label13
            // 
            this.Label13.AutoSize = true;
            this.Label13.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Label13.Location = new System.Drawing.Point(643, 14);
            this.Label13.Name = "Label13";
            this.Label13.Size = new System.Drawing.Size(102, 16);
            this.Label13.TabIndex = 7;
            this.Label13.Text = "File Create log";
            // 
            // ButSetFileName
            // 
            this.ButSetFileName.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.ButSetFileName.Location = new System.Drawing.Point(6, 21);
            this.ButSetFileName.Name = "ButSetFileName";
            this.ButSetFileName.Size = new System.Drawing.Size(59, 23);
            this.ButSetFileName.TabIndex = 8;
            this.ButSetFileName.Text = "Set";
            this.ButSetFileName.UseVisualStyleBackColor = true;
            this.ButSetFileName.Click += new System.EventHandler(this.ButSetFileName_Click);
            // 
            // GBSetFileName
            // 
            this.GBSetFileName.Controls.Add(this.NudMaxDataNumber);
            this.GBSetFileName.Controls.Add(this.CBMaxDataNumber);
            this.GBSetFileName.Controls.Add(this.ButCreateFile);
            this.GBSetFileName.Controls.Add(this.TbSaveFileName);
            this.GBSetFileName.Controls.Add(this.ButSetFileName);
            this.GBSetFileName.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.GBSetFileName.Location = new System.Drawing.Point(13, 520);
            this.GBSetFileName.Name = "GBSetFileName";
            this.GBSetFileName.Size = new System.Drawing.Size(624, 108);
            this.GBSetFileName.TabIndex = 9;
            this.GBSetFileName.TabStop = false;
            this.GBSetFileName.Text = "Set File Name";
            // 
            // NudMaxDataNumber
            // 
            this.NudMaxDataNumber.Location = new System.Drawing.Point(551, 21);
            this.NudMaxDataNumber.Maximum = new decimal(new int[] {
            1999,
            0,
            0,
            0});
            this.NudMaxDataNumber.Name = "NudMaxDataNumber";
            this.NudMaxDataNumber.Size = new System.Drawing.Size(67, 22);
            this.NudMaxDataNumber.TabIndex = 12;
            this.NudMaxDataNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.NudMaxDataNumber.Value = new decimal(new int[] {
            255,
            0,
            0,
            0});
            // 
            // CBMaxDataNumber
            // 
            this.CBMaxDataNumber.AutoSize = true;
            this.CBMaxDataNumber.Location = new System.Drawing.Point(273, 22);
            this.CBMaxDataNumber.Name = "CBMaxDataNumber";
            this.CBMaxDataNumber.Size = new System.Drawing.Size(275, 20);
            this.CBMaxDataNumber.TabIndex = 11;
            this.CBMaxDataNumber.Text = "Set Maximum Data Number for one file";
            this.CBMaxDataNumber.UseVisualStyleBackColor = true;
            this.CBMaxDataNumber.CheckedChanged += new System.EventHandler(this.CBMaxDataNumber_CheckedChanged);
            // 
            // ButCreateFile
            // 
            this.ButCreateFile.ForeColor = System.Drawing.Color.Red;
            this.ButCreateFile.Location = new System.Drawing.Point(543, 79);
            this.ButCreateFile.Name = "ButCreateFile";
            this.ButCreateFile.Size = new System.Drawing.Size(75, 23);
            this.ButCreateFile.TabIndex = 10;
            this.ButCreateFile.Text = "Create";
            this.ButCreateFile.UseVisualStyleBackColor = true;
            this.ButCreateFile.Click += new System.EventHandler(this.ButCreateFile_Click);
            // 
            // TbSaveFileName
            // 
            this.TbSaveFileName.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.TbSaveFileName.Location = new System.Drawing.Point(5, 50);
            this.TbSaveFileName.Name = "TbSaveFileName";
            this.TbSaveFileName.ReadOnly = true;
            this.TbSaveFileName.Size = new System.Drawing.Size(610, 22);
            this.TbSaveFileName.TabIndex = 9;
            this.TbSaveFileName.WordWrap = false;
            // 
            // OpenFileDialog1
            // 
            this.OpenFileDialog1.FileName = "OpenFileDialog1";
            // 
            // ProgBar
            // 
            this.ProgBar.Location = new System.Drawing.Point(318, 465);
            this.ProgBar.Name = "ProgBar";
            this.ProgBar.Size = new System.Drawing.Size(318, 20);
            this.ProgBar.TabIndex = 45;
            // 
            // CSVFileCreater
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1053, 635);
            this.Controls.Add(this.ProgBar);
            this.Controls.Add(this.GBSetFileName);
            this.Controls.Add(this.Label13);
            this.Controls.Add(this.TbFileCreateLog);
            this.Controls.Add(this.GBTimeScale);
            this.Controls.Add(this.GBOutPutFile);
            this.Controls.Add(this.GBRex);
            this.Controls.Add(this.GBStartTime);
            this.Controls.Add(this.GBQCFile);
            this.Controls.Add(this.GBReadFileName);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D;
            this.MaximizeBox = false;
            this.Name = "CSVFileCreater";
            this.Text = "CSV File Creater for LORVINOR-QXAFS";
            this.GBReadFileName.ResumeLayout(false);
            this.GBReadFileName.PerformLayout();
            this.GBQCFile.ResumeLayout(false);
            this.GBQCFile.PerformLayout();
            this.GBStartTime.ResumeLayout(false);
            this.GBStartTime.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.NudStartSec)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.NudStartMin)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.NudStartHour)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.NudStartDay)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.NudStartMonth)).EndInit();
            this.GBRex.ResumeLayout(false);
            this.GBRex.PerformLayout();
            this.GBOutPutFile.ResumeLayout(false);
            this.GBOutPutFile.PerformLayout();
            this.GBTimeScale.ResumeLayout(false);
            this.GBTimeScale.PerformLayout();
            this.GBSetFileName.ResumeLayout(false);
            this.GBSetFileName.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.NudMaxDataNumber)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        internal System.Windows.Forms.GroupBox GBReadFileName;
        internal System.Windows.Forms.TextBox TbFrontIdentifier;
        internal System.Windows.Forms.Label Label1;
        internal System.Windows.Forms.ComboBox CbFileExtension;
        internal System.Windows.Forms.Label Label3;
        internal System.Windows.Forms.TextBox TbBackIdentifier;
        internal System.Windows.Forms.Label Label2;
        internal System.Windows.Forms.GroupBox GBQCFile;
        internal System.Windows.Forms.Button ButSelectQCFile;
        internal System.Windows.Forms.Button ButAddQCFile;
        internal System.Windows.Forms.TextBox TbQCFileNames;
        internal System.Windows.Forms.GroupBox GBStartTime;
        internal System.Windows.Forms.Button ButSortFile;
        internal System.Windows.Forms.RadioButton RButDefaultStartTime;
        internal System.Windows.Forms.TextBox TbDefaultStartTime;
        internal System.Windows.Forms.RadioButton RButDefineStartTime;
        internal System.Windows.Forms.NumericUpDown NudStartDay;
        internal System.Windows.Forms.NumericUpDown NudStartMonth;
        internal System.Windows.Forms.Label Label5;
        internal System.Windows.Forms.Label Label4;
        internal System.Windows.Forms.TextBox TbStartYear;
        internal System.Windows.Forms.NumericUpDown NudStartSec;
        internal System.Windows.Forms.Label Label7;
        internal System.Windows.Forms.NumericUpDown NudStartMin;
        internal System.Windows.Forms.Label Label6;
        internal System.Windows.Forms.NumericUpDown NudStartHour;
        internal System.Windows.Forms.TextBox TbQCEndTime;
        internal System.Windows.Forms.TextBox TbQCStartTime;
        internal System.Windows.Forms.Label Label11;
        internal System.Windows.Forms.TextBox TbQCRep;
        internal System.Windows.Forms.Label Label10;
        internal System.Windows.Forms.Label Label9;
        internal System.Windows.Forms.Label Label8;
        internal System.Windows.Forms.GroupBox GBRex;
        internal System.Windows.Forms.GroupBox GBOutPutFile;
        internal System.Windows.Forms.RadioButton RButGnuplot;
        internal System.Windows.Forms.RadioButton RButCSVFormat;
        internal System.Windows.Forms.GroupBox GBTimeScale;
        internal System.Windows.Forms.RadioButton RButHr;
        internal System.Windows.Forms.RadioButton RButMin;
        internal System.Windows.Forms.RadioButton RButSec;
        internal System.Windows.Forms.Label Label12;
        internal System.Windows.Forms.TextBox TbFileCreateLog;
        internal System.Windows.Forms.Label Label13;
        internal System.Windows.Forms.Button ButSetFileName;
        internal System.Windows.Forms.GroupBox GBSetFileName;
        internal System.Windows.Forms.TextBox TbSaveFileName;
        internal System.Windows.Forms.Button ButCreateFile;
        internal System.Windows.Forms.SaveFileDialog SaveFileDialog1;
        internal System.Windows.Forms.OpenFileDialog OpenFileDialog1;
        internal System.Windows.Forms.NumericUpDown NudMaxDataNumber;
        internal System.Windows.Forms.CheckBox CBMaxDataNumber;
        internal System.Windows.Forms.Label LblTotalDataNumber;
        internal System.Windows.Forms.ProgressBar ProgBar;
        internal System.Windows.Forms.ComboBox CbSelectRexData;
        internal System.Windows.Forms.Label Label14;
    }
}

/*
 * Merges XAFS scans into one table over time. Each .qc index file lists scan data files with their
 * start and end times, and the data of every listed scan is written to a CSV or gnuplot file keyed
 * by time elapsed since a chosen start. The Select and Add handlers fill per-file slot arrays
 * (path, recorded name, scan count, times, data file names) through ReadQCFile, Sort reorders
 * those slots by first scan time, and Set File Name picks the output path. Those handlers enable
 * Create only when Flg_ReadQCFile and Flg_SaveFileName are both 0. ButCreateFile_Click flattens
 * the scans into one list, computes each scan's time offset and calls one reader per scan, chosen
 * by Flg_InputFileFormat and Flg_RexData. The readers fill the shared XData, YData and DataPoints
 * and report through Flg_ReadData and Flg_CheckEnergy, which the CSV or gnuplot writer then turns
 * into output through Flg_InputData.
 */
using System;
using System.Windows.Forms;
using System.IO;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using static Microsoft.VisualBasic.Strings;
using static Microsoft.VisualBasic.FileSystem;
namespace CSVFileCreater
{
    public partial class CSVFileCreater : Form
    {
        /// <summary>
        /// Starting folder for every open and save dialog. Each handler resets it to Default_Path
        /// when it is empty or names a folder that does not exist.
        /// </summary>
        private string Cur_Path_Param;
        private string Default_Path;  //読み込みファイルのデフォルトの場所になるパス
        /// <summary>
        /// Slot arrays are indexed by list position; they have 101 slots and the select and add
        /// handlers stop at 100 files.
        /// </summary>
        private string[] QCFileNamewithPath; //QCファイル名（パスつき）
        private string[] QCFileName; //QCファイル名
        /// <summary>
        /// Derived as the full path with the name recorded inside the index file cut off its end,
        /// so it keeps the trailing separator and can be prefixed directly to data file names.
        /// </summary>
        private string[] QCFilePath; //QCファイルの場所
        /// <summary>
        /// Count of slots in use. Every loop over the list runs 0..NumQcFiles-1, so slots beyond it
        /// are ignored even when they still hold data.
        /// </summary>
        private int NumQcFiles; //QCファイルの数
        /// <summary>
        /// Indexed [list slot, scan 0..999]; only the first QCRepetition[slot] entries of a row are
        /// meaningful, and the same holds for the end times and data file names.
        /// </summary>
        private DateTime[,] QCScanStart; //ｑｃファイルに記録された各ファイルのスキャン開始時間
        private DateTime[,] QCScanEnd; //ｑｃファイルに記録された各ファイルのスキャン終了時間
        /// <summary>
        /// Zero marks an index file that ReadQCFile refused; the select and add handlers drop such
        /// files and reuse the slot.
        /// </summary>
        private int[] QCRepetition; //各ｑｃファイルに記録されたトータルのスキャン回数（ファイルに記録されたRepetition）
        /// <summary>
        /// Indexed like QCScanStart; each entry is the first 27 characters of a scan line, trimmed,
        /// and Create turns it into a data file path.
        /// </summary>
        private string[,] ReadFileName; //ｑｃファイルに記録されたデータファイル名
        /// <summary>
        /// These four strings accumulate newline-terminated text for the file name, first start,
        /// last end and scan count boxes, one line per kept file; Add resumes them from the boxes'
        /// current text before appending.
        /// </summary>
        private string StrQCFileName;
        private string StrQCStartTime;
        private string StrQCEndTime;
        private string StrQCRep;
        /// <summary>
        /// Sum of QCRepetition over the list; it sizes the flat per-scan arrays in Create and is
        /// kept below 2000 by the select and add handlers.
        /// </summary>
        private int NumData; //トータルのスキャン数（ファイルの個数）
        /// <summary>
        /// Create overwrites this with each part's name when output is split.
        /// </summary>
        private string SaveFileName; //書き込みファイルの名前
        /// <summary>
        /// Indexed by flat scan number across all listed files; the offset of each scan's start
        /// from the chosen start time, in the chosen unit.
        /// </summary>
        private double[] DiffTime; //時間のずれ
        /// <summary>
        /// Reference X axis, set by whichever reader handles flat scan 0; later scans are compared
        /// against it, and both writers print it as the first column.
        /// </summary>
        private double[] XData; //Ｘ軸（ｄａｔａファイルに記録されているもの
        /// <summary>
        /// Indexed [flat scan, data point]; each reader fills the row given by its rep argument.
        /// </summary>
        private double[,] YData; //Ｙ軸（ｄａｔａファイルに記録されたもの
        /// <summary>
        /// Set only when a reader handles flat scan 0; it bounds the axis comparisons of later
        /// scans and the row loops of both writers.
        /// </summary>
        private int DataPoints; //一つのファイルのデータの行の個数
        /// <summary>
        /// 0 once a list is loaded, 1 while none is; Create is enabled only when this and
        /// Flg_SaveFileName are both 0.
        /// </summary>
        private int Flg_ReadQCFile;  //ＱＣファイルをちゃんと読んでるかどうかのフラグ
        /// <summary>
        /// 0 after a name has been accepted in the save dialog, 1 before.
        /// </summary>
        private int Flg_SaveFileName; //ファイルセーブの名前をちゃんと決まってるかどうかのフラグ
        /// <summary>
        /// 0 for .ex3, 1 for .mt, 2 for Rex input; follows the extension combo's index.
        /// </summary>
        private int Flg_InputFileFormat;//Oopen3、Mtファイル、Rexのどれを読ませるかのフラグ
        /// <summary>
        /// 0 for CSV, 1 for gnuplot; also picks the save dialog filter and the extension checks in
        /// Set File Name and Create.
        /// </summary>
        private int Flg_OutPutFileFormat;//ＣＳＶファイルで書き込むかｇｎｕｐｌｏｔで書き込むかのフラグ
        /// <summary>
        /// Create sets it to 1 before each read; a reader clears it only when the scan's X values
        /// match the reference axis.
        /// </summary>
        private int Flg_CheckEnergy; //読み込んだファイルのエネルギーステップが正しくない時のフラグ
        /// <summary>
        /// Create sets it to 1 before each read; a reader clears it once the file's data block has
        /// been parsed.
        /// </summary>
        private int Flg_ReadData; //読み込んだファイルにデータがなかった時のフラグ
        /// <summary>
        /// Per flat scan; 0 marks a scan the writers include, 1 one they skip.
        /// </summary>
        private int[] Flg_InputData; //読み込んだファイルがちゃんと書き込めてるかぬｍのフラグ
        /// <summary>
        /// 0 for seconds, 1 for minutes, 2 for hours.
        /// </summary>
        private int Flg_TimeScale; //時間の単位のフラグ
        /// <summary>
        /// 0 splits the output into parts of NudMaxDataNumber scans, 1 writes one file.
        /// </summary>
        private int Flg_MaxDataNumber; //ユーザー指定の読み込みの最大値
        /// <summary>
        /// Combo index 0..14 of the Rex data type, or 15 when none is chosen; the same numbers pick
        /// the axis labels and the reader in Create and are passed on as Flg_Target.
        /// </summary>
        private int Flg_RexData; //Rexから読み込むデータの種類

        /// <summary>
        /// Sizes the shared arrays to the limits the handlers enforce: 101 index slots of up to
        /// 1000 scans each, 2001 flat scans, and 8913 points per scan, the same length as every
        /// reader's local X buffer.
        /// </summary>
        public CSVFileCreater()
        {
            InitializeComponent();
            // The Load handler is attached here rather than in the designer code; it sets the
            // initial flags and control states.
            this.Load += new System.EventHandler(this.CSVFileCreater_Load);
            QCFileNamewithPath = new string[101];
            QCFileName = new string[101];
            QCFilePath = new string[101];
            QCScanStart = new DateTime[101,1000];
            QCScanEnd = new DateTime[101, 1000];
            QCRepetition = new int[101];
            ReadFileName = new string[101, 1000];
            DiffTime = new double[2001];
            XData = new double[8913];
            YData = new double[2001, 8914];
            Flg_InputData = new int[2001];
        }

        //初期設定
        private void CSVFileCreater_Load(object sender, EventArgs e)
        {
            //時間スケールの初期設定
            RButDefaultStartTime.Checked = true;
            // Checking a radio button runs its CheckedChanged handler, so RButMin_CheckedChanged
            // also sets Flg_TimeScale to 1. The default start-time radio above likewise ran its
            // handler, which greys out the define-time controls.
            RButMin.Checked = true;
            this.Flg_TimeScale = 1;
            //出力ファイル写真の初期設定
            RButCSVFormat.Checked = true;
            // RButCSVFormat_CheckedChanged has already set 0 when the button was checked; the
            // assignment gives the same value.
            this.Flg_OutPutFileFormat = 0;

            // Selecting index 0 runs CbFileExtension_SelectedIndexChanged, which sets
            // Flg_InputFileFormat to 0 for .ex3 input and disables the Rex group.
            CbFileExtension.SelectedIndex = 0;
            GBRex.Enabled = false;
            // 15 means no Rex data type is chosen; Add and Create refuse Rex input while it holds.
            Flg_RexData = 15;
            // Add and Create stay disabled until a list is loaded, and Create also until an output
            // name is set.
            ButAddQCFile.Enabled = false;
            ButCreateFile.Enabled = false;
            SaveFileName = "";
            CBMaxDataNumber.Checked = false;
            NudMaxDataNumber.Value = 255;
            NudMaxDataNumber.Enabled = false;
            // 1 means a single output file, matching the unchecked box and the disabled count
            // field.
            Flg_MaxDataNumber = 1;
            ProgBar.Visible = false;
            // Both readiness flags start at 1, so Create cannot be enabled until both a list and a
            // name exist.
            Flg_ReadQCFile = 1;
            Flg_SaveFileName = 1;
            LblTotalDataNumber.Visible = false;
        }

        //QCファイルを選ぶところ
        private void ButSelectQCFile_Click(object sender, EventArgs e)
        {
            int i;  //何本目のファイルか
            string FileName; //ファイルの名前（パスつき）

            //ファイルを選択
            if (string.IsNullOrEmpty(Cur_Path_Param))
            {
                // An empty folder falls back to Default_Path.
                Cur_Path_Param = Default_Path;
            }
            // A folder that no longer exists also falls back to Default_Path before it becomes the
            // dialog's initial directory.
            if (!System.IO.Directory.Exists(Cur_Path_Param))
            {
                Cur_Path_Param = Default_Path;
            }

                OpenFileDialog OpenQCfile = new OpenFileDialog();
                OpenQCfile.Filter = "QXAFS-Data file(*.qc)|*.qc";
                OpenQCfile.InitialDirectory = Cur_Path_Param;
                // Several index files can be chosen at once; they are processed in the order the
                // dialog returns them, and Sort can reorder them later.
                OpenQCfile.Multiselect = true;
                if (OpenQCfile.ShowDialog() == DialogResult.OK)
                {
                    // Readiness is withdrawn while the new list is built; it returns to 0 only
                    // when at least one file is kept and the total stays under 2000.
                    Flg_ReadQCFile = 1;
                    // The list starts empty again, so a selection that is refused below leaves
                    // nothing to add to or create from.
                    NumQcFiles = 0;
                    ButAddQCFile.Enabled = false;
                    ButCreateFile.Enabled = false;
                    TbQCFileNames.Text = "";
                    TbQCStartTime.Text = "";
                    TbQCEndTime.Text = "";
                    TbQCRep.Text = "";
                    Array.Clear(QCFileNamewithPath, 0, 100);
                    Array.Clear(QCFileName, 0, 100);
                    Array.Clear(QCScanStart, 0, 100);
                    Array.Clear(QCScanEnd, 0, 100);
                    Array.Clear(QCRepetition, 0, 100);
                    Array.Clear(ReadFileName, 0, 100);
                    LblTotalDataNumber.Visible = false;

                    // The total is rebuilt from the kept files' scan counts, and i counts kept
                    // files only.
                    NumData = 0;
                    i = 0;
                    //一つ一つファイルを処理
                    foreach (string f in OpenQCfile.FileNames)
                    {
                        FileName = f;
                        // The trimmed path is stored first, so ReadQCFile and the folder split
                        // below work on the same string.
                        QCFileNamewithPath[i] = Trim(FileName);
                        //ファイルを読む処理（次の一行はその処理を行うﾌｧﾝｸｼｮﾝ）
                        ReadQCFile(QCFileNamewithPath[i], i, ref QCFileName[i], ref QCRepetition[i]);
                        // A file that could not be read as an index file, or that lists no scan,
                        // is left out and its slot reused.
                        if (QCRepetition[i] == 0)
                        {
                            // Reading goes on with the remaining selections after the message.
                            MessageBox.Show("Can not read " + FileName, "read file error", MessageBoxButtons.OK);
                            continue;
                        }
                        // The folder is the full path with the recorded name cut off its end. A
                        // path C:\d\run.qc of 11 characters and a recorded name run.qc of 6 give
                        // Mid(path, 1, 5), which is C:\d\ with its trailing separator.
                        QCFilePath[i] = Strings.Mid(Trim(QCFileNamewithPath[i]), 1, Strings.Len(Trim(QCFileNamewithPath[i])) - Strings.Len(Trim(QCFileName[i])));
                        // The first kept file starts the four display strings afresh, and each
                        // later file appends one line to each.
                        if (i == 0)
                        {
                            StrQCFileName = QCFileName[i] + "\r\n";
                            // Each file shows the start of its first scan; the end column shows
                            // the end of its last scan.
                            StrQCStartTime = Trim(Conversions.ToString(QCScanStart[i, 0])) + "\r\n";
                            // Uses the last scan's end time; every file kept has at least one scan.
                            StrQCEndTime = Trim(Conversions.ToString(QCScanEnd[i, QCRepetition[i] - 1])) + "\r\n";
                            StrQCRep = Trim(Conversions.ToString(QCRepetition[i])) + "\r\n";
                        }
                        else
                        {
                            StrQCFileName = StrQCFileName + QCFileName[i] + "\r\n";
                            StrQCStartTime = StrQCStartTime + Trim(Conversions.ToString(QCScanStart[i, 0])) + "\r\n";
                            StrQCEndTime = StrQCEndTime + Trim(Conversions.ToString(QCScanEnd[i, QCRepetition[i] - 1])) + "\r\n";
                            StrQCRep = StrQCRep + Trim(Conversions.ToString(QCRepetition[i])) + "\r\n";
                        }
                        NumData = NumData + QCRepetition[i];
                        // The total is checked after adding this file. When it reaches 2000, the
                        // handler returns with the list left empty.
                        if (NumData >= 2000)
                        {
                            MessageBox.Show("Maximum tatal data number is 2000", "too many data", MessageBoxButtons.OK);
                            NumData = 0;
                            return;
                        }
                        // When i reaches 100 the remaining selections are ignored, and the 100
                        // files read so far are kept and shown.
                        i = i + 1;
                        //１００ファイル以上読み込む時はこうなる
                        if (i == 100)
                        {
                            MessageBox.Show("Can not read more than 100 files", "too many files", MessageBoxButtons.OK);
                            break;
                        }
                    }
                    // Every selection was refused: the cleared boxes stay empty, Add stays
                    // disabled and Flg_ReadQCFile stays 1.
                    if (i == 0)
                    {
                        return;
                    }
                    NumQcFiles = i;
                    TbQCFileNames.Text = StrQCFileName;
                    TbQCStartTime.Text = StrQCStartTime;
                    TbQCEndTime.Text = StrQCEndTime;
                    TbQCRep.Text = StrQCRep;
                    //スキャン開始時間を規定値にセットする
                    TbDefaultStartTime.Text = Trim(Conversions.ToString(QCScanStart[0, 0]));
                    // The define-time controls are preloaded by slicing the printed time. The
                    // slices assume it begins yyyy/MM/dd, with zero-padded month and day at
                    // characters 6-7 and 9-10.
                    TbStartYear.Text = Strings.Mid(Trim(Conversions.ToString(QCScanStart[0, 0])), 1, 4);
                    NudStartMonth.Value = Convert.ToInt32(Strings.Mid(Trim(Conversions.ToString(QCScanStart[0, 0])), 6, 2));
                    NudStartDay.Value =Convert.ToInt32(Strings.Mid(Trim(Conversions.ToString(QCScanStart[0, 0])), 9, 2));
                    // Hour, minute and second come from the last eight characters. A time printed
                    // as 9:04:09 yields a space and then 9:04:09, so the hour slice is " 9", which
                    // Trim turns into 9, and the minute and second slices are 04 and 09.
                    NudStartHour.Value=Convert.ToInt32(Trim(Strings.Mid(Strings.Right(Trim(Conversions.ToString(QCScanStart[0, 0])), 8), 1, 2)));
                    NudStartMin.Value=Convert.ToInt32(Trim(Strings.Mid(Strings.Right(Trim(Conversions.ToString(QCScanStart[0, 0])), 8), 4, 2)));
                    NudStartSec.Value=Convert.ToInt32(Trim(Strings.Mid(Strings.Right(Trim(Conversions.ToString(QCScanStart[0, 0])), 8), 7, 2)));
                    // The list is ready; Create is enabled here only if an output name was set
                    // earlier.
                    Flg_ReadQCFile = 0;
                    ButAddQCFile.Enabled = true;
                    LblTotalDataNumber.Visible = true;
                    LblTotalDataNumber.Text ="Total data number is " + Trim(Conversions.ToString(NumData)) + " (max 2000)";
                    // Unlike Add, this path does not look at the Rex data type; Create refuses Rex
                    // input with no type chosen when clicked.
                    if (Flg_SaveFileName == 0)
                    {
                        ButCreateFile.Enabled = true;
                    }
                    
                }
        }

        //ファイルを追加して選ぶところ
        private void ButAddQCFile_Click(object sender, EventArgs e)
        {
            int i;  //何本目のファイルか
            string FileName; //ファイルの名前（パスつき）

            //ファイルを選択
            if (string.IsNullOrEmpty(Cur_Path_Param))
            {
                Cur_Path_Param = Default_Path;
            }
            // Same folder fallback as in Select.
            if (!System.IO.Directory.Exists(Cur_Path_Param))
            {
                Cur_Path_Param = Default_Path;
            }

            OpenFileDialog OpenQCfile = new OpenFileDialog();
            OpenQCfile.Filter = "QXAFS-Data file(*.qc)|*.qc";
            OpenQCfile.InitialDirectory = Cur_Path_Param;
            OpenQCfile.Multiselect = true;
            if (OpenQCfile.ShowDialog() == DialogResult.OK)
            {
                // Set to 1 while adding. Every exit below returns it to 0, since the list shown
                // before the add stays valid.
                Flg_ReadQCFile = 1;
                //ファイルの何本目を指定しているのか
                i = NumQcFiles;
                // A refused add keeps the list and the total as they were shown before it.
                int NumDataBeforeAdd = NumData;
                // The display strings resume from the boxes' current text, so lines for new files
                // are appended after those already listed.
                StrQCFileName = TbQCFileNames.Text;
                StrQCStartTime = TbQCStartTime.Text;
                StrQCEndTime = TbQCEndTime.Text;
                StrQCRep = TbQCRep.Text;
                //一つ一つファイルを処理
                foreach (string f in OpenQCfile.FileNames)
                {
                    //１００ファイル以上読み込む時はこうなる
                    if (i == 100)
                    {
                        // Here the limit is checked before reading, so no file is opened for slot
                        // 100; files already added in this pass are kept and shown.
                        MessageBox.Show("Can not read more than 100 files", "too many files", MessageBoxButtons.OK);
                        break;
                    }
                    FileName = f;
                    // New files go into the slots just past the current list.
                    QCFileNamewithPath[i] = Trim(FileName);
                    //ファイルを読む処理（次の一行はその処理を行うﾌｧﾝｸｼｮﾝ）
                    ReadQCFile(QCFileNamewithPath[i], i, ref QCFileName[i], ref QCRepetition[i]);
                    // As in Select, an unreadable file is skipped and its slot is taken by the
                    // next file.
                    if (QCRepetition[i] == 0)
                    {
                        MessageBox.Show("Can not read " + FileName, "read file error", MessageBoxButtons.OK);
                        continue;
                    }
                    QCFilePath[i] = Strings.Mid(Trim(QCFileNamewithPath[i]), 1, Strings.Len(Trim(QCFileNamewithPath[i])) - Strings.Len(Trim(QCFileName[i])));
                    // Reached only when the list was empty before the add; otherwise one line per
                    // file is appended.
                    if (i == 0)
                    {
                        StrQCFileName = QCFileName[i] + "\r\n";
                        StrQCStartTime = Trim(Conversions.ToString(QCScanStart[i, 0])) + "\r\n";
                        StrQCEndTime = Trim(Conversions.ToString(QCScanEnd[i, QCRepetition[i] - 1])) + "\r\n";
                        StrQCRep = Trim(Conversions.ToString(QCRepetition[i])) + "\r\n";
                    }
                    else
                    {
                        StrQCFileName = StrQCFileName + QCFileName[i] + "\r\n";
                        StrQCStartTime = StrQCStartTime + Trim(Conversions.ToString(QCScanStart[i, 0])) + "\r\n";
                        StrQCEndTime = StrQCEndTime + Trim(Conversions.ToString(QCScanEnd[i, QCRepetition[i] - 1])) + "\r\n";
                        StrQCRep = StrQCRep + Trim(Conversions.ToString(QCRepetition[i])) + "\r\n";
                    }
                    NumData = NumData + QCRepetition[i];
                    if (NumData >= 2000)
                    {
                        MessageBox.Show("Maximum tatal data number is 2000", "too many data", MessageBoxButtons.OK);
                        // Only NumData needs restoring: the slots written in this pass lie beyond
                        // NumQcFiles, which is unchanged, so the rest of the code ignores them and
                        // the boxes keep their old text.
                        NumData = NumDataBeforeAdd;
                        Flg_ReadQCFile = 0;
                        return;
                    }
                    i = i + 1;
                }
                // Files kept in this pass join the list only here.
                NumQcFiles = i;
                TbQCFileNames.Text = StrQCFileName;
                TbQCStartTime.Text = StrQCStartTime;
                TbQCEndTime.Text = StrQCEndTime;
                TbQCRep.Text = StrQCRep;
                Flg_ReadQCFile = 0;
                // Add stays enabled, so more files can be appended up to the 100-file and
                // 2000-scan limits.
                ButAddQCFile.Enabled = true;
                LblTotalDataNumber.Visible = true;
                LblTotalDataNumber.Text = "Total data number is " + Trim(Conversions.ToString(NumData)) + " (max 2000)";
                if (Flg_SaveFileName == 0)
                {
                    // With Rex input, Create is enabled only once a data type is chosen; otherwise
                    // the user is prompted and the button stays as it was.
                    if (Flg_InputFileFormat == 2)
                    {
                        if (Flg_RexData != 15)
                        {
                            ButCreateFile.Enabled = true;
                        }
                        else
                        {
                            MessageBox.Show("Select Rex Data", "", MessageBoxButtons.OK);
                        }
                    }
                    else
                    {
                        ButCreateFile.Enabled = true;
                    }
                }

            }
        }

        //ＱＣファイルを測定開始時間でソートするところ
        private void ButSortFile_Click(object sender, EventArgs e)
        {
            // Zero or one file needs no sorting, and the display is left as it is.
            if (NumQcFiles <= 1)
            {
                return;
            }
            int i, j, m;
            string TempFilenameWithPath, TempFileName, TempFilePath;
            int TempQCRep;
            DateTime[] TempStartTime,TempEndTime;
            // Swap buffers hold one file's scan rows; 1000 matches the per-file scan capacity of
            // the shared arrays.
            TempStartTime = new DateTime[1000];
            TempEndTime = new DateTime[1000];
            string[] TempReadFileName;
            TempReadFileName = new string[1000];
            // Exchange sort on the first scan's start time. Each outer pass compares slot i with
            // every later slot and swaps when slot i starts later, so slot i ends with the
            // earliest remaining file. First starts 10:00, 08:00, 09:00 become 08:00, 10:00, 09:00
            // after the first pass and 08:00, 09:00, 10:00 after the second.
            for (i = 0; i <= NumQcFiles - 2; i++)
            {
                for (j = i+1; j <= NumQcFiles - 1; j++)
                {
                    // Only each file's first scan start is compared; the scans inside a file keep
                    // their recorded order.
                    if (DateTime.Compare(QCScanStart[i, 0], QCScanStart[j, 0]) > 0)
                        {
                            //一本目のファイルの情報をテンポラリに入れる
                            TempFilenameWithPath = QCFileNamewithPath[j];
                            TempFilePath = QCFilePath[j];
                            TempFileName = QCFileName[j];
                            TempQCRep = QCRepetition[j];
                            // Slot j's scan rows are buffered too, before slot j is overwritten
                            // with slot i.
                            for (m = 0; m <= QCRepetition[j] - 1; m++)
                            {
                                TempStartTime[m] = QCScanStart[j, m];
                                TempEndTime[m] = QCScanEnd[j, m];
                                TempReadFileName[m] = ReadFileName[j, m];
                            }
                            //二本目のファイルの情報を一本目にコピー
                            QCFileNamewithPath[j] = QCFileNamewithPath[i];
                            QCFilePath[j] = QCFilePath[i];
                            QCFileName[j] = QCFileName[i];
                            // The count is copied before the row loop, which then runs over slot
                            // i's count.
                            QCRepetition [j]= QCRepetition[i];
                            for (m = 0; m <= QCRepetition[i] - 1; m++)
                            {
                                QCScanStart[j,m]= QCScanStart[i,m];
                                QCScanEnd[j,m] = QCScanEnd[i,m];
                                ReadFileName[j,m] = ReadFileName[i,m];
                            }
                            //テンポラリに記録しておいた情報を二本目にコピー
                            QCFileNamewithPath[i] = TempFilenameWithPath;
                            QCFilePath[i] = TempFilePath;
                            QCFileName[i] = TempFileName;
                            QCRepetition[i] = TempQCRep;
                            // Only the first TempQCRep rows are written; rows beyond a slot's
                            // count are never read.
                            for (m = 0; m <= TempQCRep - 1; m++)
                            {
                                QCScanStart[i, m] = TempStartTime[m];
                                QCScanEnd[i, m] = TempEndTime[m];
                                ReadFileName[i, m] = TempReadFileName[m];
                            }
                        }
                }
            }
            //新しい順番で表示
            for (i = 0; i <= NumQcFiles - 1; i++)
            {
                // The display strings are rebuilt from scratch in the new order.
                if (i == 0)
                {
                    StrQCFileName = QCFileName[i] + "\r\n";
                    StrQCStartTime = Trim(Conversions.ToString(QCScanStart[i, 0])) + "\r\n";
                    StrQCEndTime = Trim(Conversions.ToString(QCScanEnd[i, QCRepetition[i] - 1])) + "\r\n";
                    StrQCRep = Trim(Conversions.ToString(QCRepetition[i])) + "\r\n";
                }
                else
                {
                    StrQCFileName = StrQCFileName + QCFileName[i] + "\r\n";
                    StrQCStartTime = StrQCStartTime + Trim(Conversions.ToString(QCScanStart[i, 0])) + "\r\n";
                    StrQCEndTime = StrQCEndTime + Trim(Conversions.ToString(QCScanEnd[i, QCRepetition[i] - 1])) + "\r\n";
                    StrQCRep = StrQCRep + Trim(Conversions.ToString(QCRepetition[i])) + "\r\n";
                }
            }
            TbQCFileNames.Text = StrQCFileName;
            TbQCStartTime.Text = StrQCStartTime;
            TbQCEndTime.Text = StrQCEndTime;
            TbQCRep.Text = StrQCRep;
            //スキャン開始時間を規定値にセットする
            TbDefaultStartTime.Text = Trim(Conversions.ToString(QCScanStart[0, 0]));
            TbStartYear.Text = Strings.Mid(Trim(Conversions.ToString(QCScanStart[0, 0])), 1, 4);
            NudStartMonth.Value = Convert.ToInt32(Strings.Mid(Trim(Conversions.ToString(QCScanStart[0, 0])), 6, 2));
            NudStartDay.Value = Convert.ToInt32(Strings.Mid(Trim(Conversions.ToString(QCScanStart[0, 0])), 9, 2));
            NudStartHour.Value = Convert.ToInt32(Trim(Strings.Mid(Strings.Right(Trim(Conversions.ToString(QCScanStart[0, 0])), 8), 1, 2)));
            NudStartMin.Value = Convert.ToInt32(Trim(Strings.Mid(Strings.Right(Trim(Conversions.ToString(QCScanStart[0, 0])), 8), 4, 2)));
            NudStartSec.Value = Convert.ToInt32(Trim(Strings.Mid(Strings.Right(Trim(Conversions.ToString(QCScanStart[0, 0])), 8), 7, 2)));
        }

        #region Read File
        //ＱＣファイルを読む処理
        private void ReadQCFile(string ReadFilePath, int QCNum, ref string FileName, ref int Rep)
        {
            //デファイルのファイル名を読む
            int file_open;
            string Line;
            int j;
            // Rep is the result: 0 means the file was refused, any other value is the number of
            // scan lines read. Resetting it first makes every return before the scan list report a
            // refusal.
            Rep = 0;
            //ファイルを開く
            try
            {
                // FreeFile and FileOpen take a Visual Basic file number in shared input mode, and
                // a failure to open ends the read with Rep 0. The text itself is read through a
                // separate StreamReader, and FileClose with no argument closes every file opened
                // through FileOpen.
                file_open = FreeFile();
                FileOpen(file_open, ReadFilePath, OpenMode.Input, OpenAccess.Default, OpenShare.Shared);
            }
            catch (Exception)
            {
                FileClose();
                return;
            }
                //ファイルを一行ずつ開いて最初の行がQCファイルだったら処理スタート
                System.IO.StreamReader cReader = new System.IO.StreamReader(ReadFilePath);
                // Skips blank lines to reach the first non-blank one. A Peek below zero right
                // after ReadLine means that line was the last one, and the file is refused even if
                // it is the name line.
                do
                {
                    Line = cReader.ReadLine();
                    if (cReader.Peek() < 0)
                    {
                        cReader.Close();
                        FileClose();
                        return;
                    }
                } while (Strings.Len(Trim(Line)) == 0);
                //ファイルが.ｑｃファイルでなかったら読み込みを終了
                if (Strings.Right(Trim(Line), 3) != ".qc")
                {
                    cReader.Close();
                    FileClose();
                    return;
                }
                //ファイル名の記録
                FileName = Trim(Line);

                //スキャンの開始と終了時間とファイル名をひとまとめにして記録したところまで読む
                    do
                    {
                        // Skips to the header line whose first eight trimmed characters are
                        // Filename; if the last line comes first, the file is refused.
                        Line = cReader.ReadLine();
                        if (cReader.Peek() < 0)
                        {
                            cReader.Close();
                            FileClose();
                            return;
                        }
                    } while (Strings.Left(Trim(Line), 8) != "Filename");
                //リピテーションをカウントするところ
                j = 1;
                    // j is the 1-based number of the scan line being filled, and row j - 1 of the
                    // slot receives it.
                    Line = cReader.ReadLine();
                    while (true)
                    {
                        // Blank lines between scan lines are skipped without advancing j.
                        if (Strings.Len(Trim(Line)) != 0)
                        {
                            // Scan lines are fixed-width: the data file name is the first 27
                            // characters, the start time the 19 characters from position 31, and
                            // the end time the last 19 characters of the trimmed line.
                            ReadFileName[QCNum, j - 1] = Trim(Strings.Left(Line, 27));
                            // A time that does not parse fails the whole file, with no scan kept.
                            try
                            {
                                // Convert.ToDateTime parses the text with the current culture.
                                QCScanStart[QCNum, j - 1] = Convert.ToDateTime(Trim(Strings.Mid(Line, 31, 19)));
                                QCScanEnd[QCNum, j - 1] = Convert.ToDateTime(Trim(Strings.Right(Trim(Line), 19)));
                            }
                            catch (FormatException)
                            {
                                cReader.Close();
                                FileClose();
                                Rep = 0;
                                return;
                            }
                            // Rep follows the count of lines parsed so far, so the normal
                            // end-of-file return below reports it.
                            Rep = j;
                            j = j + 1;
                        }
                        // Each line is stored before this check, so the loop ends only after the
                        // final scan line has been kept.
                        if (cReader.Peek() < 0)
                        {
                            cReader.Close();
                            FileClose();
                            return;
                        }
                        Line = cReader.ReadLine();
                    }
        }
        #endregion

        #region each Start Time
        //スキャンの開始時間をユーザー指定にした時にボタンのグレー表示を切り替えるところ
        private void RButDefineStartTime_CheckedChanged(object sender, EventArgs e)
        {
            // The year, month, day and time controls are editable only while Define Start Time is
            // checked.
            if (RButDefineStartTime.Checked)
            {
                TbStartYear.Enabled = true;
                NudStartMonth.Enabled = true;
                NudStartDay.Enabled = true;
                NudStartHour.Enabled = true;
                NudStartMin.Enabled = true;
                NudStartSec.Enabled = true;
            }
            else
            {
                TbStartYear.Enabled = false;
                NudStartMonth.Enabled = false;
                NudStartDay.Enabled = false;
                NudStartHour.Enabled = false;
                NudStartMin.Enabled=false;
                NudStartSec.Enabled = false;
            }
        }

        //スキャンの開始時間を規定値にした時にボタンのグレー表示を切り替えるところ
        private void RButDefaultStartTime_CheckedChanged(object sender, EventArgs e)
        {
            // Tests the define button, not this one. Both radio buttons share a group, so either
            // handler leaves the controls enabled exactly when Define Start Time is checked.
            if (RButDefineStartTime.Checked)
            {
                TbStartYear.Enabled = true;
                NudStartMonth.Enabled = true;
                NudStartDay.Enabled = true;
                NudStartHour.Enabled = true;
                NudStartMin.Enabled = true;
                NudStartSec.Enabled = true;
            }
            else
            {
                TbStartYear.Enabled = false;
                NudStartMonth.Enabled = false;
                NudStartDay.Enabled = false;
                NudStartHour.Enabled = false;
                NudStartMin.Enabled = false;
                NudStartSec.Enabled = false;
            }
        }
        #endregion

        #region Set File Name
        //ファイルのセットするフォルダ、名前、拡張子を決定するところ
        private void ButSetFileName_Click(object sender, EventArgs e)
        {
            if (string.IsNullOrEmpty(Cur_Path_Param))
            {
                Cur_Path_Param = Default_Path;
            }
            if (!System.IO.Directory.Exists(Cur_Path_Param))
            {
                Cur_Path_Param = Default_Path;
            }

            // Shows the save dialog again until the user cancels or picks a name whose extension
            // does not belong to the other output format.
            while (true)
            {
                SaveFileDialog SavefileDialog1 = new SaveFileDialog();
                // The filter offers only the extension of the current output format.
                switch (Flg_OutPutFileFormat)
                {
                    case 0:
                        SavefileDialog1.Filter = "CSV file(*.csv)|*.csv";
                        break;
                    case 1:
                        SavefileDialog1.Filter = "Dat File(*.dat)|*.dat";
                        break;
                }
                SavefileDialog1.InitialDirectory = Cur_Path_Param;
                if (SavefileDialog1.ShowDialog() == DialogResult.OK)
                {
                    SaveFileName = SavefileDialog1.FileName;
                    switch (Flg_OutPutFileFormat)
                    {
                        case 0:
                            // A name ending in .dat while CSV is selected reopens the dialog; the
                            // gnuplot case refuses .csv the same way.
                            if (Strings.Right(SaveFileName, 4) == ".dat")
                            {
                                // continue restarts the loop, which creates and shows a fresh
                                // dialog.
                                continue;
                            }
                            break;
                        case 1:
                            if (Strings.Right(SaveFileName, 4) == ".csv")
                            {
                                continue;
                            }
                            break;
                    }
                    // The chosen name is shown and marked as set; Create is enabled if a list is
                    // already loaded.
                    TbSaveFileName.Text = SaveFileName;
                    Flg_SaveFileName = 0;
                    if (Flg_ReadQCFile == 0)
                    {
                        ButCreateFile.Enabled = true;
                    }
                }
                // Reached after an accepted name or a cancel; a cancel keeps any earlier name and
                // flag.
                break;
            }
        }
        #endregion

        #region Created File
        //ファイルを作るところ
        private void ButCreateFile_Click(object sender, EventArgs e)
        {
            // Replaced below by the first scan's start or by the user's time.
            DateTime StartTime = new DateTime();
            string TimeScale, xscale, yscale;
            // The output format may have changed since the name was set, so the extension is
            // checked again; a mismatch disables Create and stops before anything is read.
            switch (Flg_OutPutFileFormat)
            {
                case 0:
                    if (Strings.Right(Trim(SaveFileName), 4) == ".dat")
                    {
                        MessageBox.Show("Reset the file name or change the output file format", "file extension error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                        ButCreateFile.Enabled = false;
                        return;
                    }
                    break;
                case 1:
                    if (Strings.Right(Trim(SaveFileName), 4) == ".csv")
                    {
                        MessageBox.Show("Reset the file name or change the output file format", "file extension error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                        ButCreateFile.Enabled = false;
                        return;
                    }
                    break;
            }
            // Rex input with no data type chosen stops here, before any control is disabled.
            if (Flg_InputFileFormat == 2 && Flg_RexData==15)
            {
                MessageBox.Show("Select Rex Data", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return;
            }
            // Reloaded from the box because the split writers below overwrite SaveFileName with
            // each part's name; without the reload a second run would start from the last part's
            // name.
            SaveFileName = Trim(TbSaveFileName.Text);
            // Every input group is disabled for the run. The Create button sits inside
            // GBSetFileName, so it cannot be clicked again until the groups are enabled at the
            // end.
            GBQCFile.Enabled = false;
            GBReadFileName.Enabled = false;
            GBStartTime.Enabled = false;
            GBRex.Enabled = false;
            GBTimeScale.Enabled = false;
            GBOutPutFile.Enabled = false;
            GBSetFileName.Enabled = false;

            int i, l, m, n;
            int MaxPerFile, NumOutputFiles, FirstScan, LastScan;
            string DataFileName;
            // Flat per-scan arrays sized from NumData, holding each scan's data file path and
            // start time in list order.
            string[] WholeFileName = new string[NumData+1];
            DateTime[] WholeScanStart = new DateTime[NumData + 1];
            string Log;
            DataFileName = "";
            Log = "";
            TbFileCreateLog.Clear();
            // DoEvents lets the cleared log and the disabled groups repaint before the long read
            // loop.
            Application.DoEvents();

            // TimeScale is the unit text written into the log lines and the output headers.
            switch (Flg_TimeScale)
            {
                case 0:
                    TimeScale = "sec";
                    break;
                case 1:
                    TimeScale = "min";
                    break;
                case 2:
                    TimeScale = "hr";
                    break;
                default:
                    TimeScale = "min";
                    break;
            }

            // xscale and yscale label the output axes. Rex types follow the combo order, and .ex3
            // and .mt input both use energy and Mt.
            switch (Flg_InputFileFormat)
            {
                case 0:
                    xscale = "E [eV]";
                    yscale = "Mt";
                    break;
                case 1:
                    xscale = "E [eV]";
                    yscale = "Mt";
                    break;
                case 2:
                    switch(Flg_RexData)
                    {
                        case 0:
                            xscale = "E [eV]";
                            yscale = "Mt";
                            break;
                        case 1:
                            xscale = "E [eV]";
                            yscale = "Mt";
                            break;
                        case 2:
                            xscale = "E [eV]";
                            yscale = "M0";
                            break;
                        case 3:
                            xscale = "E [eV]";
                            yscale = "BG";
                            break;
                        case 4:
                            xscale = "E [eV]";
                            yscale = "Mt-BG";
                            break;
                        case 5:
                            xscale = "k [A^-1]";
                            yscale = "chi(k)";
                            break;
                        case 6:
                            xscale = "k [A^-1]";
                            yscale = "k^n*chi(k)";
                            break;
                        case 7:
                            xscale = "R [A]";
                            yscale = "FT_Re";
                            break;
                        case 8:
                            xscale = "R [A]";
                            yscale = "FT_Im";
                            break;
                        case 9:
                            xscale = "R [A]";
                            yscale = "FT";
                            break;
                        case 10:
                            xscale = "k [A^-1]";
                            yscale = "k^n*chi(k)_Obs";
                            break;
                        case 11:
                            xscale = "k [A^-1]";
                            yscale = "k^n*chi(k)_Cal";
                            break;
                        case 12:
                            xscale = "R [A]";
                            yscale = "AFT_Re";
                            break;
                        case 13:
                            xscale = "R [A]";
                            yscale = "AFT_Im";
                            break;
                        case 14:
                            xscale = "R [A]";
                            yscale = "AFT";
                            break;
                        default:
                            xscale = "R [A]";
                            yscale = "AFT";
                            break;
                    }
                    break;
                default:
                    xscale = "R [A]";
                    yscale = "AFT";
                    break;
            }

            //ファイルごとに自分で作ったファイルに全部つなげてWholeFileNameの中に入れておくところ
            m = 0;
            // Flattens the list: each file's scans follow those of the file before it, so a scan's
            // flat index is m + l. With counts 3 and 2, the first file fills 0..2, m becomes 3,
            // and the second fills 3..4.
            for (i = 0; i <= NumQcFiles - 1; i++)
            {
                for (l = 0; l <= QCRepetition[i] - 1; l++)
                {
                    // Each data file path is the index file's folder, the front identifier, the
                    // recorded scan name without its last three characters, the back identifier
                    // and the chosen extension. Folder C:\d\, an empty front identifier, recorded
                    // name s001.qd, back identifier _a and extension .rex give C:\d\s001_a.rex.
                    WholeFileName[m + l] =QCFilePath[i] + Trim(TbFrontIdentifier.Text) + Strings.Mid(Trim(ReadFileName[i,l]),1,Strings.Len(Trim(ReadFileName[i,l]))-3)+ Trim(TbBackIdentifier.Text)+ Trim(CbFileExtension.Text);
                    WholeScanStart[m + l] = QCScanStart[i,l];
                }
                // After the inner loop l equals QCRepetition[i], so m advances by that file's scan
                // count.
                m = m + l;
            }

            if (RButDefaultStartTime.Checked)
            {
                // The first flat scan's start, which is the earliest start only when the list has
                // been sorted.
                StartTime = WholeScanStart[0];

            }
            else if (RButDefineStartTime.Checked)
            {
                // Assembles "year/month/day h:m:s" from the controls and parses it with the
                // current culture. The year box is free text; a time that does not parse stops
                // the run before anything is read, with the controls enabled again.
                try
                {
                    StartTime = Convert.ToDateTime(Trim(TbStartYear.Text) + "/" + Trim(Conversions.ToString(NudStartMonth.Value)) + "/" + Trim(Conversions.ToString(NudStartDay.Value)) + " "
                               + Trim(Conversions.ToString(NudStartHour.Value)) + ":" + Trim(Conversions.ToString(NudStartMin.Value)) + ":" + Trim(Conversions.ToString(NudStartSec.Value)));
                }
                catch (FormatException)
                {
                    MessageBox.Show("Check the start time", "start time error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    GBQCFile.Enabled = true;
                    GBReadFileName.Enabled = true;
                    GBStartTime.Enabled = true;
                    GBRex.Enabled = true;
                    GBTimeScale.Enabled = true;
                    GBOutPutFile.Enabled = true;
                    GBSetFileName.Enabled = true;
                    return;
                }
            }

            // The bar covers reading and writing: reads set it to 0..NumData-1, and the writers
            // carry it on to 2*(NumData-1). With 600 scans the maximum is 1198.
            ProgBar.Visible = true;
            ProgBar.Minimum = 0;
            ProgBar.Maximum =NumData * 2 - 2;
            ProgBar.Value = 0;

            //何分後に測定されたかを計算して、データファイルを読み込む。
            for (i = 0; i <= NumData - 1; i++)
            {
                // Offsets start as seconds from DateDiff and are divided for minutes or hours,
                // rounded to two decimals. 150 s gives 2.5 min, 100 s gives 1.67 min and 5400 s
                // gives 1.5 hr; scans that start before StartTime get negative offsets.
                switch(Flg_TimeScale)
                {
                    case 0:
                        DiffTime[i] = DateAndTime.DateDiff(DateInterval.Second, StartTime, WholeScanStart[i]);
                        break;
                    case 1:
                        DiffTime[i] = DateAndTime.DateDiff(DateInterval.Second, StartTime, WholeScanStart[i]);
                        DiffTime[i] = Math.Round(DiffTime[i] / 60,2);
                        break;
                    case 2:
                        DiffTime[i] = DateAndTime.DateDiff(DateInterval.Second, StartTime, WholeScanStart[i]);
                        DiffTime[i] = Math.Round(DiffTime[i] / 3600,2);
                        break;
                }
                // Both flags and the scan's include mark start at 1, meaning failure. The reader
                // clears Flg_ReadData when the block parses and Flg_CheckEnergy when the X axis
                // matches, and only then is the scan marked for output.
                Flg_CheckEnergy = 1;
                Flg_ReadData = 1;
                Flg_InputData[i] = 1;
                switch (Flg_InputFileFormat)
                {
                    case 0:
                        // Each log line is the offset, the unit, the data file path and a status:
                        // cannot read, different axis, or succeed.
                        ReadEx3(i, WholeFileName[i]);
                        if (Flg_ReadData == 1)
                        {
                            Log = Log + Trim(Conversions.ToString(DiffTime[i])) + " " + TimeScale + " " + Trim(WholeFileName[i]) + " : Can not read file\r\n";
                        }
                        else if (Flg_ReadData == 0)
                        {
                            if (Flg_CheckEnergy == 1)
                            {
                                Log = Log + Trim(Conversions.ToString(DiffTime[i])) + " " + TimeScale + " " + Trim(WholeFileName[i]) + " : Different Energy Axis\r\n";
                            }
                            else if (Flg_CheckEnergy == 0)
                            {
                                Log = Log + Trim(Conversions.ToString(DiffTime[i])) + " " + TimeScale + " " + Trim(WholeFileName[i]) + " : Succeed\r\n";
                                // Only a scan that was read and matched the reference axis is
                                // marked for output.
                                Flg_InputData[i] = 0;
                            }
                        }

                        break;
                    case 1:
                        // .mt input is logged with the same statuses as .ex3.
                        ReadMtFile(i, WholeFileName[i]);
                        if (Flg_ReadData == 1)
                        {
                            Log = Log + Trim(Conversions.ToString(DiffTime[i])) + " " + TimeScale + " " + Trim(WholeFileName[i]) + " : Can not read file\r\n";
                        }
                        else if (Flg_ReadData == 0)
                        {
                            if (Flg_CheckEnergy == 1)
                            {
                                Log = Log + Trim(Conversions.ToString(DiffTime[i])) + " " + TimeScale + " " + Trim(WholeFileName[i]) + " : Different Energy Axis\r\n";
                            }
                            else if (Flg_CheckEnergy == 0)
                            {
                                Log = Log + Trim(Conversions.ToString(DiffTime[i])) + " " + TimeScale + " " + Trim(WholeFileName[i]) + " : Succeed\r\n";
                                Flg_InputData[i] = 0;
                            }
                        }
                        break;
                    case 2:
                        switch (Flg_RexData)
                        {
                            // Index 0 reads the EX block of the Rex file through ReadEx3. The BG,
                            // FT, CF and AFT readers get the index as their column selector, while
                            // XI and ED have a single data column.
                            case 0:
                                ReadEx3(i, WholeFileName[i]);
                                break;
                            case 1:
                                ReadRexBG(i, WholeFileName[i], 1);
                                break;
                            case 2:
                                ReadRexBG(i, WholeFileName[i], 2);
                                break;
                            case 3:
                                ReadRexBG(i, WholeFileName[i], 3);
                                break;
                            case 4:
                                ReadRexBG(i, WholeFileName[i], 4);
                                break;
                            case 5:
                                ReadRexXI(i, WholeFileName[i]);
                                break;
                            case 6:
                                ReadRexED(i, WholeFileName[i]);
                                break;
                            case 7:
                                ReadRexFT(i, WholeFileName[i], 7);
                                break;
                            case 8:
                                ReadRexFT(i, WholeFileName[i], 8);
                                break;
                            case 9:
                                ReadRexFT(i, WholeFileName[i], 9);
                                break;
                            case 10:
                                ReadRexCF(i, WholeFileName[i], 10);
                                break;
                            case 11:
                                ReadRexCF(i, WholeFileName[i], 11);
                                break;
                            case 12:
                                ReadRexAFT(i, WholeFileName[i], 12);
                                break;
                            case 13:
                                ReadRexAFT(i, WholeFileName[i], 13);
                                break;
                            case 14:
                                ReadRexAFT(i, WholeFileName[i], 14);
                                break;
                        }
                        // Rex input uses the same log rules, with the axis status worded for an E,
                        // k or R step.
                        if (Flg_ReadData == 1)
                        {
                            Log = Log + Trim(Conversions.ToString(DiffTime[i])) + " " + TimeScale + " " + Trim(WholeFileName[i]) + " : Can not read file\r\n";
                        }
                        else if (Flg_ReadData == 0)
                        {
                            if (Flg_CheckEnergy == 1)
                            {
                                Log = Log + Trim(Conversions.ToString(DiffTime[i])) + " " + TimeScale + " " + Trim(WholeFileName[i]) + " : Different X (E, k, R) step\r\n";
                            }
                            else if (Flg_CheckEnergy == 0)
                            {
                                Log = Log + Trim(Conversions.ToString(DiffTime[i])) + " " + TimeScale + " " + Trim(WholeFileName[i]) + " : Succeed\r\n";
                                Flg_InputData[i] = 0;
                            } 
                        }
                        break;
                }
                // During reading the bar value is the flat scan index.
                ProgBar.Value = i;
                Application.DoEvents();

           

            }

            // Each writer gets a range of flat scan indices and skips scans whose include mark is
            // not 0.
            switch (Flg_OutPutFileFormat)
            {
                case 0:
                    switch (Flg_MaxDataNumber)
                    {
                        case 0:
                            MaxPerFile = Convert.ToInt32(NudMaxDataNumber.Value);
                            // Works out how many output files the split needs: ceiling of NumData
                            // over the per-file maximum. For example, NumData 600 and MaxPerFile
                            // 255 give ceiling(600 / 255) = 3 files.
                            NumOutputFiles = Convert.ToInt32(Math.Ceiling((double)NumData / MaxPerFile)); //データファイルの数
                            DataFileName = Strings.Mid( Trim(SaveFileName), 1, Strings.Len(Trim(SaveFileName)) - 4);//最後の.csvを取って入れる
                            for (n = 0; n <= NumOutputFiles - 1; n++)
                            {
                                // File n takes scans MaxPerFile*n to MaxPerFile*(n+1)-1, and the
                                // last file is cut off at NumData - 1. With NumData 600 and
                                // MaxPerFile 255 the files hold 0..254, 255..509 and 510..599.
                                FirstScan = MaxPerFile * n;
                                LastScan = MaxPerFile * (n + 1) - 1;
                                if (LastScan >= (NumData - 1))
                                {
                                    LastScan = NumData - 1;
                                }
                                // Part names are the base plus _n: out.csv gives out_0.csv,
                                // out_1.csv, out_2.csv.
                                SaveFileName = DataFileName + "_" + Convert.ToString(n) + ".csv";
                                SaveCSVFile(FirstScan, LastScan, SaveFileName, xscale, TimeScale, yscale);
                                // Moves the bar through the writing half in equal steps per part.
                                // With 600 scans and 3 parts, part 0 ends at 599 + 599/3 = 798.67,
                                // rounded to 799, and part 2 ends at 1198, the maximum.
                                ProgBar.Value = Convert.ToInt32(Math.Round((NumData - 1) + (double)(NumData - 1) / NumOutputFiles * (n + 1)));
                                Application.DoEvents();
                            }
                            break;
                        case 1:
                            // Unsplit output writes every scan to the chosen name unchanged.
                            SaveCSVFile(0, NumData - 1, SaveFileName, xscale, TimeScale, yscale);
                            // After a single file the bar is set straight to its maximum,
                            // 2*(NumData-1).
                            ProgBar.Value = (NumData - 1) * 2;
                            Application.DoEvents();
                            break;
                    }
                    break;
                case 1:
                    switch (Flg_MaxDataNumber)
                    {
                        case 0:
                            MaxPerFile = Convert.ToInt32(NudMaxDataNumber.Value);
                            // Same split count as in the CSV branch: ceiling(NumData /
                            // MaxPerFile) files.
                            NumOutputFiles = Convert.ToInt32(Math.Ceiling((double)NumData / MaxPerFile)); //データファイルの数
                            DataFileName = Strings.Mid(Trim(SaveFileName), 1, Strings.Len(Trim(SaveFileName)) - 4); //最後の.datを取って入れる
                            for (n = 0; n <= NumOutputFiles - 1; n++)
                            {
                                // Same range rule as in the CSV branch. Part n holds scans
                                // MaxPerFile*n to MaxPerFile*(n+1)-1, cut off at NumData - 1.
                                FirstScan = MaxPerFile * n;
                                LastScan = MaxPerFile * (n + 1) - 1;
                                if (LastScan >= (NumData - 1))
                                {
                                    LastScan = NumData - 1;
                                }
                                // Gnuplot parts follow the same naming: out.dat gives out_0.dat,
                                // out_1.dat and so on.
                                SaveFileName = DataFileName + "_" + Convert.ToString(n) + ".dat";
                                SaveGnuplotFormat(FirstScan, LastScan, SaveFileName, xscale, TimeScale, yscale);
                                ProgBar.Value = Convert.ToInt32(Math.Round((NumData - 1) + (double)(NumData - 1) / NumOutputFiles * (n + 1)));
                                Application.DoEvents();
                            }
                            break;
                        case 1:
                            SaveGnuplotFormat(0, NumData - 1, SaveFileName, xscale, TimeScale, yscale);
                            ProgBar.Value = (NumData - 1) * 2;
                            Application.DoEvents();
                            break;
                    }
                    break;
            }

            // The bar is hidden and the log shown only after all writing is done.
            ProgBar.Visible = false;
            ProgBar.Value = 0;
            TbFileCreateLog.Text = Log;

            // All groups are enabled again for the next run.
            GBQCFile.Enabled = true;
            GBReadFileName.Enabled = true;
            GBStartTime.Enabled = true;
            GBRex.Enabled = true;
            GBTimeScale.Enabled = true;
            GBOutPutFile.Enabled = true;
            GBSetFileName.Enabled = true;
        }
        #endregion

        #region Read and Save Data Files
        //ex3ファイルのデータを読み込む処理
        private void ReadEx3(int rep, string Name) 
        {
            // Reads the two-column block between [EX_BEGIN] and [EX_END] into a local X buffer and
            // YData row rep. For rep 0 it then sets DataPoints and XData; for any other rep it
            // compares X with them.
            double[] XReadData;
            int file_open;
            string Line;
            XReadData = new double[8913];

            try
            {
                // Same FileOpen probe as ReadQCFile: a failure to open returns with both flags
                // still 1, which Create logs as cannot read.
                file_open = FreeFile();
                FileOpen(file_open, Name, OpenMode.Input, OpenAccess.Default, OpenShare.Shared);
            }
            catch (Exception)
            {
                FileClose();
                return;
            }
                System.IO.StreamReader cReader = new System.IO.StreamReader(Name);
                Line = Trim(cReader.ReadLine());
                // Searches for the block start; reaching the end of the file first returns with
                // nothing read and both flags still 1.
                while (Trim(Line) != "[EX_BEGIN]")
                {
                    if (cReader.Peek() < 0)
                    {
                        cReader.Close();
                        FileClose();
                        return;
                    }
                    Line = cReader.ReadLine();
                }
                int j = 0;
                int k;
                string Character;
                Line = Trim(cReader.ReadLine());
                try
                {
                    while (true)
                    {
                        if (Strings.Len(Line) != 0)
                        {
                            // Splits each trimmed line at the first space or tab within its first
                            // 14 characters, or after character 14 if there is none. For 7000.5
                            // 1.234 the space is at 7, giving X 7000.5 and Y 1.234.
                            for (k = 1; k <= 14; k++)
                            {
                                Character = Strings.Mid(Line, k, 1);
                                if (Character == " ")
                                {
                                    XReadData[j] = Convert.ToDouble(Trim(Strings.Mid(Line, 1, k)));
                                    YData[rep, j] = Convert.ToDouble(Trim(Strings.Mid(Line, k + 1, Strings.Len(Line) - k)));
                                    break;
                                }
                                else if (Character == "\t")
                                {
                                    XReadData[j] = Convert.ToDouble(Trim(Strings.Mid(Line, 1, k)));
                                    YData[rep, j] = Convert.ToDouble(Trim(Strings.Mid(Line, k + 1, Strings.Len(Line) - k)));
                                    break;
                                }
                                else if (k == 14)
                                {
                                    XReadData[j] = Convert.ToDouble(Trim(Strings.Mid(Line, 1, 14)));
                                    YData[rep, j] = Convert.ToDouble(Trim(Strings.Mid(Line, 15, Strings.Len(Line) - 14)));
                                    break;
                                }
                            }
                            // j counts data lines, and blank lines inside the block are skipped
                            // without advancing it.
                            j = j + 1;
                        }
                        
                        if (cReader.Peek() < 0)
                        {
                            break;
                        }
                        Line = Trim(cReader.ReadLine());
                        // The end marker is tested on each newly read line, so the block also ends
                        // at end of file without a marker.
                        if (Line == "[EX_END]")
                        {
                            break;
                        }
                    }
                }
                catch (Exception)
                {
                    // A value that does not parse shows a message for this scan and returns with
                    // both flags still 1; Create goes on with the next scan.
                    MessageBox.Show("Illegal File Format", "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    cReader.Close();
                    FileClose();
                    return;
                }
            cReader.Close();
            FileClose();

            // Flat scan 0 sets the reference grid that every later scan is checked against.
            if (rep == 0)
            {
                // DataPoints is the number of data lines in scan 0's block.
                DataPoints = j;
                for (j = 0; j <= DataPoints - 1; j++)
                {
                    XData[j] = XReadData[j];
                }
            }
            // Reaching this point means the block parsed, so Flg_ReadData is cleared before the
            // axis check.
            Flg_ReadData = 0;
            if (rep != 0)
            {
                for (j = 0; j <= DataPoints - 1; j++)
                {
                    // Points within 0.01 count as equal: 7000.000 and 7000.008 match, 7000.000 and
                    // 7000.020 do not. Only the first DataPoints values are compared, so extra
                    // points in a later file are read but never written.
                    if (Math.Abs(XData[j] - XReadData[j]) > 0.01)
                    {
                        // A mismatch returns with Flg_CheckEnergy still 1, which Create logs as a
                        // different energy axis, and the Y values already stored for this scan are
                        // left out of the output.
                        return;
                    }
                }
            }
            Flg_CheckEnergy = 0;
        }

        //Mtファイルのデータを読み込む処理
        private void ReadMtFile(int rep, string Name)
        {
            // Same parsing and axis check as ReadEx3, but without block markers: every non-blank
            // line from the start of the file is a data line, so any header text makes the parse
            // fail and the scan is logged as unreadable.
            double[] XReadData;
            int file_open;
            string Line;
            XReadData = new double[8913];
            try
            {
                file_open = FreeFile();
                FileOpen(file_open, Name, OpenMode.Input, OpenAccess.Default, OpenShare.Shared);
            }
            catch (Exception)
            {
                FileClose();
                return;
            }
                System.IO.StreamReader cReader = new System.IO.StreamReader(Name);
                int j=0;
                int k;
                string Character;
                Line = Trim(cReader.ReadLine());
                try
                {
                    while (true)
                    {
                        if (Strings.Len(Line) != 0)
                        {
                                for (k = 1; k <= 14; k++)
                                {
                                    Character = Strings.Mid(Line, k, 1);
                                    if (Character == " ") 
                                    {
                                    XReadData[j] = Convert.ToDouble(Trim(Strings.Mid(Line, 1, k)));
                                    YData[rep, j] = Convert.ToDouble(Trim(Strings.Mid(Line, k + 1, Strings.Len(Line) - k)));
                                    break;
                                    }
                                    else if (Character == "\t")
                                    {
                                        XReadData[j] = Convert.ToDouble(Trim(Strings.Mid(Line, 1, k)));
                                        YData[rep, j] = Convert.ToDouble(Trim(Strings.Mid(Line, k + 1, Strings.Len(Line) - k)));
                                        break;
                                    }
                                    else if (k == 14)
                                    {
                                        XReadData[j] = Convert.ToDouble(Trim(Strings.Mid(Line, 1, 14)));
                                        YData[rep, j] = Convert.ToDouble(Trim(Strings.Mid(Line, 15, Strings.Len(Line) - 14)));
                                        break;
                                    }
                                }
                                j = j + 1;
                            
                        }

                        // The file is read to its end, since there is no end marker.
                        if (cReader.Peek() < 0)
                        {
                            break;
                        }
                        Line = Trim(cReader.ReadLine());
                    }
                }
                catch (Exception)
                {
                    MessageBox.Show("Illegal File Format", "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    cReader.Close();
                    FileClose();
                    return;
                }
            cReader.Close();
            FileClose();

            if (rep == 0)
            {
                DataPoints = j;
                for (j = 0; j <= DataPoints - 1; j++)
                {
                    XData[j] = XReadData[j];
                }
            }
            Flg_ReadData = 0;
            if (rep != 0)
            {
                for (j = 0; j <= DataPoints - 1; j++)
                {
                    // Same 0.01 tolerance over DataPoints values as for .ex3 input.
                    if (Math.Abs(XData[j] - XReadData[j]) > 0.01)
                    {
                        return;
                    }
                }
            }
            Flg_CheckEnergy = 0;
        }
        //BGのデータを読み込む
        private void ReadRexBG(int rep, string Name, int Flg_Target)
        {
            // Reads the tab-separated block between [BG_BEGIN] and [BG_END]. Each line holds X
            // followed by four values, kept in M0_d, M0_norm, BG and MT_BG in that order, and
            // Flg_Target 1 to 4 picks which one goes into YData row rep.
            double[] XReadData;
            double[] M0_d,M0_norm,BG,MT_BG;
            int file_open;
            string Line;
            XReadData = new double[8913];
            M0_d = new double[8913];
            M0_norm = new double[8913];
            BG = new double[8913];
            MT_BG = new double[8913];

            try
            {
                file_open = FreeFile();
                FileOpen(file_open, Name, OpenMode.Input, OpenAccess.Default, OpenShare.Shared);
            }
            catch (Exception)
            {
                FileClose();
                return;
            }
                System.IO.StreamReader cReader = new System.IO.StreamReader(Name);
                Line = Trim(cReader.ReadLine());
                while (Trim(Line) != "[BG_BEGIN]")
                {
                    if (cReader.Peek() < 0)
                    {
                        cReader.Close();
                        FileClose();
                        return;
                    }
                    Line = cReader.ReadLine();
                }
                int j = 0;
                int k;
                string Character;
                int m=0;
                Line = Trim(cReader.ReadLine());
                try
                {
                    while (true)
                    {
                        if (Strings.Len(Line) != 0)
                        {
                                // The first tab ends the X field, and m remembers its position. A
                                // non-blank line with no tab ends the read with Flg_ReadData still
                                // 1.
                                for (k = 1; k <=Strings.Len(Line); k++)
                                {
                                    Character = Strings.Mid(Line, k, 1);
                                    if (Character == "\t")
                                    {
                                        XReadData[j] = Convert.ToDouble(Trim(Strings.Mid(Line, 1, k)));
                                        m = k;
                                        break;
                                    }
                                    else if (k == Strings.Len(Line))
                                    {
                                        cReader.Close();
                                        FileClose();
                                        Array.Clear(M0_d, 0, 8912);
                                        Array.Clear(M0_norm, 0, 8912);
                                        Array.Clear(BG, 0, 8912);
                                        Array.Clear(MT_BG, 0, 8912);
                                        Array.Clear(XReadData, 0, 8912);
                                        return;
                                    }
                                }
                                for (k = (m + 1); k <= Strings.Len(Line); k++)
                                {
                                    Character = Strings.Mid(Line, k, 1);
                                    if (Character == "\t")
                                    {
                                        M0_d[j] = Convert.ToDouble(Trim(Strings.Mid(Line, m + 1, k - m - 1)));
                                        m = k;
                                        break;
                                    }
                                    else if (k == Strings.Len(Line))
                                    {
                                        cReader.Close();
                                        FileClose();
                                        Array.Clear(M0_d, 0, 8912);
                                        Array.Clear(M0_norm, 0, 8912);
                                        Array.Clear(BG, 0, 8912);
                                        Array.Clear(MT_BG, 0, 8912);
                                        Array.Clear(XReadData, 0, 8912);
                                        return;
                                    }
                                }
                                for (k = (m+1); k <= Strings.Len(Line); k++)
                                {
                                    Character = Strings.Mid(Line, k, 1);
                                    if (Character == "\t")
                                    {
                                        M0_norm[j] = Convert.ToDouble(Trim(Strings.Mid(Line, m + 1, k - m - 1)));
                                        m = k;
                                        break;
                                    }
                                    else if (k == Strings.Len(Line))
                                    {
                                        cReader.Close();
                                        FileClose();
                                        Array.Clear(M0_d, 0, 8912);
                                        Array.Clear(M0_norm, 0, 8912);
                                        Array.Clear(BG, 0, 8912);
                                        Array.Clear(MT_BG, 0, 8912);
                                        Array.Clear(XReadData, 0, 8912);
                                        return;
                                    }
                                }
                                // The fourth tab splits BG from MT_BG, which takes the rest of the
                                // line: Mid(14, 3) = 0.5 and Mid(18, 3) = 0.6 in the example
                                // above.
                                for (k = (m+1); k <= Strings.Len(Line); k++)
                                {
                                    Character = Strings.Mid(Line, k, 1);
                                    if (Character == "\t")
                                    {
                                        BG[j] = Convert.ToDouble(Trim( Strings.Mid(Line, m+1, k - m -1)));
                                        MT_BG[j] = Convert.ToDouble(Trim(Strings.Mid(Line, k+1, Strings.Len(Line) - k)));
                                        break;
                                    }
                                }
                            j = j + 1;
                        }
                        
                        if (cReader.Peek() < 0)
                        {
                            break;
                        }
                        Line = Trim(cReader.ReadLine());
                        if (Line == "[BG_END]")
                        {
                            break;
                        }
                    }
                }
                catch (Exception)
                {
                    // A parse error returns without a message, leaving Flg_ReadData at 1; the .ex3
                    // and .mt readers show a message instead.
                    cReader.Close();
                    FileClose();
                    Array.Clear(M0_d, 0, 8912);
                    Array.Clear(M0_norm, 0, 8912);
                    Array.Clear(BG, 0, 8912);
                    Array.Clear(MT_BG, 0, 8912);
                    Array.Clear(XReadData, 0, 8912);
                    return;
                }
            cReader.Close();
            FileClose();

            // Scan 0 sets DataPoints and the reference X grid, as in the other readers.
            if (rep == 0)
            {
                DataPoints = j;
                for (j = 0; j <= DataPoints - 1; j++)
                {
                    XData[j] = XReadData[j];
                }
            }
            // Only the first DataPoints values of the chosen column are copied, so the row has the
            // reference length whatever this file's length is.
            switch (Flg_Target)
            {
                case 1:
                    for (j = 0; j <= DataPoints - 1; j++)
                    {
                        YData[rep, j] = M0_d[j];
                    }
                    break;
                case 2:
                    for (j = 0; j <= DataPoints - 1; j++)
                    {
                        YData[rep, j] = M0_norm[j];
                    }
                    break;
                case 3:
                    for (j = 0; j <= DataPoints - 1; j++)
                    {
                        YData[rep, j] =BG[j];
                    }
                    break;
                case 4:
                    for (j = 0; j <= DataPoints - 1; j++)
                    {
                        YData[rep, j] =MT_BG[j];
                    }
                    break;
                // Any other target returns before Flg_ReadData is cleared, so the scan would be
                // logged as unreadable.
                default:
                    Array.Clear(M0_d, 0, 8912);
                    Array.Clear(M0_norm, 0, 8912);
                    Array.Clear(BG, 0, 8912);
                    Array.Clear(MT_BG, 0, 8912);
                    Array.Clear(XReadData, 0, 8912);
                    return;
            }

            // The chosen column has been copied, so the read counts as done before the axis check.
            Flg_ReadData = 0;
            if (rep != 0)
            {
                 for (j = 0; j <= DataPoints - 1; j++)
                   {
                    // Same 0.01 tolerance over DataPoints values as the .ex3 reader.
                    if (Math.Abs(XData[j] - XReadData[j]) > 0.01)
                    {
                         Array.Clear(M0_d, 0, 8912);
                         Array.Clear(M0_norm, 0, 8912);
                         Array.Clear(BG, 0, 8912);
                         Array.Clear(MT_BG, 0, 8912);
                         Array.Clear(XReadData, 0, 8912);
                         return;
                    }
                }
            }
            Array.Clear(M0_d,0,8912);
            Array.Clear(M0_norm, 0, 8912);
            Array.Clear(BG, 0, 8912);
            Array.Clear(MT_BG, 0, 8912);
            Array.Clear(XReadData, 0, 8912);
            Flg_CheckEnergy = 0;
        }
        private void ReadRexXI(int rep, string Name)
        {
            // Reads the two-column tab-separated block between [XI_BEGIN] and [XI_END] into YData
            // row rep, setting or checking the reference grid as the other readers do.
            double[] XReadData;
            int file_open;
            string Line;
            XReadData = new double[8913];

            try
            {
                file_open = FreeFile();
                FileOpen(file_open, Name, OpenMode.Input, OpenAccess.Default, OpenShare.Shared);
            }
            catch (Exception)
            {
                FileClose();
                return;
            }
                System.IO.StreamReader cReader = new System.IO.StreamReader(Name);
                Line = Trim(cReader.ReadLine());
                while (Trim(Line) != "[XI_BEGIN]")
                {
                    if (cReader.Peek() < 0)
                    {
                        cReader.Close();
                        FileClose();
                        return;
                    }
                    Line = cReader.ReadLine();
                }
                int j = 0;
                int k;
                string Character;
                Line = cReader.ReadLine();
                try
                {
                    while (true)
                    {
                        if (Strings.Len(Line) != 0)
                        {
                            // The first tab splits X from the value; a non-blank line with no tab
                            // ends the read of the whole file with Flg_ReadData still 1.
                            for (k = 1; k <=Strings.Len(Line); k++)
                            {
                                Character = Strings.Mid(Line, k, 1);
                                if (Character == "\t")
                                {
                                    XReadData[j] = Convert.ToDouble(Trim(Strings.Mid(Line, 1, k)));
                                    YData[rep, j]=Convert.ToDouble(Trim(Strings.Mid(Line, k + 1, Strings.Len(Line) - k)));
                                    break;
                                }
                                else if (k == Strings.Len(Line))
                                {
                                        cReader.Close();
                                        FileClose();
                                        Array.Clear(XReadData, 0, 8912);
                                        return;
                                }
                            }
                            j = j + 1;
                        }

                        if (cReader.Peek() < 0)
                        {
                            break;
                        }
                        Line = Trim(cReader.ReadLine());
                        if (Line == "[XI_END]")
                        {
                            break;
                        }
                    }
                }
                catch (Exception)
                {
                        // A parse error returns without a message, leaving Flg_ReadData at 1.
                        cReader.Close();
                        FileClose();
                        Array.Clear(XReadData, 0, 8912);
                        return;
                }
            cReader.Close();
            FileClose();


            if (rep == 0)
            {
                DataPoints = j;
                for (j = 0; j <= DataPoints - 1; j++)
                {
                    XData[j] = XReadData[j];
                }
            }
            Flg_ReadData = 0;
            if (rep != 0)
            {
                for (j = 0; j <= DataPoints - 1; j++)
                {
                    // All DataPoints values are compared, with a tighter tolerance of 0.001:
                    // 2.0000 and 2.0008 match, 2.0000 and 2.0020 do not.
                    if (Math.Abs(XData[j] - XReadData[j]) > 0.001)
                    {
                        Array.Clear(XReadData, 0, 8912);
                        return;
                    }
                }
            }
            Array.Clear(XReadData, 0, 8912);
            Flg_CheckEnergy = 0;
        }
        private void ReadRexED(int rep, string Name)
        {
            // Same two-column tab layout as ReadRexXI, read from the block between [ED_BEGIN] and
            // [ED_END].
            double[] XReadData;
            int file_open;
            string Line;
            XReadData = new double[8913];

            try
            {
                file_open = FreeFile();
                FileOpen(file_open, Name, OpenMode.Input, OpenAccess.Default, OpenShare.Shared);
            }
            catch (Exception)
            {
                FileClose();
                return;
            }
                System.IO.StreamReader cReader = new System.IO.StreamReader(Name);
                Line = Trim(cReader.ReadLine());
                while (Trim(Line) != "[ED_BEGIN]")
                {
                    if (cReader.Peek() < 0)
                    {
                        cReader.Close();
                        FileClose();
                        return;
                    }
                    Line = cReader.ReadLine();
                }
                int j = 0;
                int k;
                string Character;
                Line = cReader.ReadLine();
                try
                {
                    while (true)
                    {
                        if (Strings.Len(Line) != 0)
                        {
                            for (k = 1; k <=Strings.Len(Line); k++)
                            {
                                Character = Strings.Mid(Line, k, 1);
                                if (Character == "\t")
                                {
                                    XReadData[j] = Convert.ToDouble(Trim(Strings.Mid(Line, 1, k)));
                                    YData[rep, j]=Convert.ToDouble(Trim(Strings.Mid(Line, k + 1, Strings.Len(Line) - k)));
                                    break;
                                }
                                else if (k==Strings.Len(Line))
                                {
                                        cReader.Close();
                                        FileClose();
                                        Array.Clear(XReadData, 0, 8912);
                                        return;
                                }
                            }
                            j = j + 1;
                        }

                        if (cReader.Peek() < 0)
                        {
                            break;
                        }
                        Line = Trim(cReader.ReadLine());
                        if (Line == "[ED_END]")
                        {
                            break;
                        }
                    }
                }
                catch (Exception)
                {
                    cReader.Close();
                    FileClose();
                    Array.Clear(XReadData, 0, 8912);
                    return;
                }
            cReader.Close();
            FileClose();

            if (rep == 0)
            {
                DataPoints = j;
                for (j = 0; j <= DataPoints - 1; j++)
                {
                    XData[j] = XReadData[j];
                }
            }
            Flg_ReadData = 0;
            if (rep != 0)
            {
                // Only the first two X values are compared, and they must match exactly.
                for (j = 0; j <=1; j++)
                {
                    if (Math.Abs(XData[j] - XReadData[j]) > 0)
                    {
                        Array.Clear(XReadData, 0, 8912);
                        return;
                    }
                }
            }
            Array.Clear(XReadData, 0, 8912);
            Flg_CheckEnergy = 0;
        }
        private void ReadRexFT(int rep, string Name, int Flg_Target)
        {
            // Reads the block between [FT_BEGIN] and [FT_END]. Each line is X followed by three
            // tab-separated values kept as ft_re, ft_im and ft_power, and Flg_Target 7, 8 or 9
            // picks which goes into YData row rep, the same numbers as the Rex combo index.
            double[] XReadData;
            double[] ft_re, ft_im, ft_power;
            int file_open;
            string Line;
            XReadData = new double[8913];
            ft_re = new double[8913];
            ft_im = new double[8913];
            ft_power = new double[8913];

            try
            {
                file_open = FreeFile();
                FileOpen(file_open, Name, OpenMode.Input, OpenAccess.Default, OpenShare.Shared);
            }
            catch (Exception)
            {
                FileClose();
                return;
            }
                System.IO.StreamReader cReader = new System.IO.StreamReader(Name);
                Line = Trim(cReader.ReadLine());
                while (Trim(Line) != "[FT_BEGIN]")
                {
                    if (cReader.Peek() < 0)
                    {
                        cReader.Close();
                        FileClose();
                        return;
                    }
                    Line = cReader.ReadLine();
                }
                int j = 0;
                int k;
                string Character;
                int m=0;
                Line = Trim(cReader.ReadLine());
                try
                {
                    while (true)
                    {
                        if (Strings.Len(Line) != 0)
                        {
                                for (k = 1; k <=Strings.Len(Line); k++)
                                {
                                    Character = Strings.Mid(Line, k, 1);
                                    if (Character == "\t")
                                    {
                                        XReadData[j] = Convert.ToDouble(Trim(Strings.Mid(Line, 1, k)));
                                        m = k;
                                        break;
                                    }
                                    else if (k == Strings.Len(Line))
                                    {
                                        cReader.Close();
                                        FileClose();
                                        Array.Clear(ft_re, 0, 8912);
                                        Array.Clear(ft_im, 0, 8912);
                                        Array.Clear(ft_power, 0, 8912);
                                        Array.Clear(XReadData, 0, 8912);
                                        return;
                                    }
                                }
                                // Field slicing works as in ReadRexBG: each field runs from m + 1
                                // with length k - m - 1 between consecutive tabs.
                                for (k = (m + 1); k <= Strings.Len(Line); k++)
                                {
                                    Character = Strings.Mid(Line, k, 1);
                                    if (Character == "\t")
                                    {
                                        ft_re[j] = Convert.ToDouble(Trim(Strings.Mid(Line, m + 1, k - m - 1)));
                                        m = k;
                                        break;
                                    }
                                    else if (k == Strings.Len(Line))
                                    {
                                        cReader.Close();
                                        FileClose();
                                        Array.Clear(ft_re, 0, 8912);
                                        Array.Clear(ft_im, 0, 8912);
                                        Array.Clear(ft_power, 0, 8912);
                                        Array.Clear(XReadData, 0, 8912);
                                        return;
                                    }
                                }
                                for (k = (m+1); k <= Strings.Len(Line); k++)
                                {
                                    Character = Strings.Mid(Line, k, 1);
                                    if (Character == "\t")
                                    {
                                        ft_im[j] = Convert.ToDouble(Trim(Strings.Mid(Line, m + 1, k - m - 1)));
                                        // The third tab splits ft_im from ft_power, which takes
                                        // the rest of the line.
                                        ft_power[j] = Convert.ToDouble(Trim(Strings.Mid(Line, k + 1, Strings.Len(Line) - k)));
                                        break;
                                    }
                                }
                            j = j + 1;
                        }
                        
                        if (cReader.Peek() < 0)
                        {
                            break;
                        }
                        Line = Trim(cReader.ReadLine());
                        if (Line == "[FT_END]")
                        {
                           break;
                        }
                    }
                }
                catch (Exception)
                {
                    cReader.Close();
                    FileClose();
                    Array.Clear(ft_re, 0, 8912);
                    Array.Clear(ft_im, 0, 8912);
                    Array.Clear(ft_power, 0, 8912);
                    Array.Clear(XReadData, 0, 8912);
                    return;
                }
            cReader.Close();
            FileClose();

            if (rep == 0)
            {
                DataPoints = j;
                for (j = 0; j <= DataPoints - 1; j++)
                {
                    XData[j] = XReadData[j];
                }
            }
            // Copies the chosen column up to the reference length DataPoints.
            switch (Flg_Target)
            {
                case 7:
                    for (j = 0; j <= DataPoints - 1; j++)
                    {
                        YData[rep, j] = ft_re[j];
                    }
                    break;
                case 8:
                    for (j = 0; j <= DataPoints - 1; j++)
                    {
                        YData[rep, j] = ft_im[j];
                    }
                    break;
                case 9:
                    for (j = 0; j <= DataPoints - 1; j++)
                    {
                        YData[rep, j] = ft_power[j];
                    }
                    break;
                default:
                    Array.Clear(ft_re, 0, 8912);
                    Array.Clear(ft_im, 0, 8912);
                    Array.Clear(ft_power, 0, 8912);
                    Array.Clear(XReadData, 0, 8912);
                    return;
            }
            Flg_ReadData = 0;
            if (rep != 0)
            {
                // As in ReadRexED, only the first two X values are compared and they must be
                // identical, so a later file of a different length still passes.
                for (j = 0; j <=1; j++)
                {
                    if (Math.Abs(XData[j] - XReadData[j]) != 0)
                    {
                         Array.Clear(ft_re, 0, 8912);
                         Array.Clear(ft_im, 0, 8912);
                         Array.Clear(ft_power, 0, 8912);
                         Array.Clear(XReadData, 0, 8912);
                         return;
                    }
                }
            }

            Array.Clear(ft_re, 0, 8912);
            Array.Clear(ft_im, 0, 8912);
            Array.Clear(ft_power, 0, 8912);
            Array.Clear(XReadData, 0, 8912);
            Flg_CheckEnergy = 0;
        }

        private void ReadRexCF(int rep, string Name, int Flg_Target)
        {
            // Reads the block between [CF_BEGIN] and [CF_END]: X followed by two tab-separated
            // values kept as fit_obs and fit_cal, with Flg_Target 10 picking fit_obs and 11
            // fit_cal.
            double[] XReadData;
            double[] fit_obs, fit_cal;
            int file_open;
            string Line;
            XReadData = new double[8913];
            fit_obs = new double[8913];
            fit_cal = new double[8913];

            try
            {
                file_open = FreeFile();
                FileOpen(file_open, Name, OpenMode.Input, OpenAccess.Default, OpenShare.Shared);
            }
            catch (Exception)
            {
                FileClose();
                return;
            }
                System.IO.StreamReader cReader = new System.IO.StreamReader(Name);
                Line = Trim(cReader.ReadLine());
                while (Trim(Line) != "[CF_BEGIN]")
                {
                    if (cReader.Peek() < 0)
                    {
                        cReader.Close();
                        FileClose();
                        return;
                    }
                    Line = cReader.ReadLine();
                }
                int j = 0;
                int k;
                string Character;
                int m=0;
                Line = Trim(cReader.ReadLine());
                try
                {
                    while (true)
                    {
                        if (Strings.Len(Line) != 0)
                        {
                                for (k = 1; k <= Strings.Len(Line); k++)
                                {
                                    Character = Strings.Mid(Line, k, 1);
                                    if (Character == "\t")
                                    {
                                        XReadData[j] = Convert.ToDouble(Trim(Strings.Mid(Line, 1, k)));
                                        m = k;
                                        break;
                                    }
                                    else if(k==Strings.Len(Line))
                                    {
                                        cReader.Close();
                                        FileClose();
                                        Array.Clear(fit_obs, 0, 8912);
                                        Array.Clear(fit_cal, 0, 8912);
                                        Array.Clear(XReadData, 0, 8912);
                                        return;
                                    }
                                }
                                // The second tab splits fit_obs from fit_cal, which takes the rest
                                // of the line.
                                for (k = (m+1); k <= Strings.Len(Line); k++)
                                {
                                    Character = Strings.Mid(Line, k, 1);
                                    if (Character == "\t")
                                    {
                                        fit_obs[j] = Convert.ToDouble(Trim(Strings.Mid(Line, m + 1, k - m - 1)));
                                        fit_cal[j] = Convert.ToDouble(Trim(Strings.Mid(Line, k + 1, Strings.Len(Line) - k)));
                                        break;
                                    }
                                }
                            j = j + 1;
                        }

                        if (cReader.Peek() < 0)
                        {
                            break;
                        }
                        Line = Trim(cReader.ReadLine());
                        if (Line == "[CF_END]")
                        {
                            break;
                        }
                    }
                }
                catch (Exception)
                {
                    cReader.Close();
                    FileClose();
                    Array.Clear(fit_obs, 0, 8912);
                    Array.Clear(fit_cal, 0, 8912);
                    Array.Clear(XReadData, 0, 8912);
                    return;
                }
            cReader.Close();
            FileClose();

            if (rep == 0)
            {
                DataPoints = j;
                for (j = 0; j <= DataPoints - 1; j++)
                {
                    XData[j] = XReadData[j];
                }
            }
            switch (Flg_Target)
            {
                case 10:
                    for (j = 0; j <= DataPoints - 1; j++)
                    {
                        YData[rep, j] = fit_obs[j];
                    }
                    break;
                case 11:
                    for (j = 0; j <= DataPoints - 1; j++)
                    {
                        YData[rep, j] = fit_cal[j];
                    }
                    break;
                default:
                    Array.Clear(fit_obs, 0, 8912);
                    Array.Clear(fit_cal, 0, 8912);
                    Array.Clear(XReadData, 0, 8912);
                    return;
            }
            Flg_ReadData = 0;
            if (rep != 0)
            {
                // Same two-point exact X check as the FT reader.
                for (j = 0; j <=1; j++)
                {
                    if (Math.Abs(XData[j] - XReadData[j]) != 0)
                    {
                         Array.Clear(fit_obs, 0, 8912);
                         Array.Clear(fit_cal, 0, 8912);
                         Array.Clear(XReadData, 0, 8912);
                         return;
                    }
                }
            }
            Array.Clear(fit_obs, 0, 8912);
            Array.Clear(fit_cal, 0, 8912);
            Array.Clear(XReadData, 0, 8912);
            Flg_CheckEnergy = 0;
        }

        private void ReadRexAFT(int rep, string Name, int Flg_Target)
        {
            // Same layout and slicing as ReadRexFT, read from the block between [AFT_BEGIN] and
            // [AFT_END]; Flg_Target 12, 13 and 14 pick the first, second and third value column.
            double[] XReadData;
            double[] ft_re, ft_im, ft_power;
            int file_open;
            string Line;
            XReadData = new double[8913];
            ft_re = new double[8913];
            ft_im = new double[8913];
            ft_power = new double[8913];

            try
            {
                file_open = FreeFile();
                FileOpen(file_open, Name, OpenMode.Input, OpenAccess.Default, OpenShare.Shared);
            }
            catch (Exception)
            {
                FileClose();
                return;
            }
                System.IO.StreamReader cReader = new System.IO.StreamReader(Name);
                Line = Trim(cReader.ReadLine());
                while (Trim(Line) != "[AFT_BEGIN]")
                {
                    if (cReader.Peek() < 0)
                    {
                        cReader.Close();
                        FileClose();
                        return;
                    }
                    Line = cReader.ReadLine();
                }
                int j = 0;
                int k;
                string Character;
                int m=0;
                Line = Trim(cReader.ReadLine());
                try
                {
                    while (true)
                    {
                        if (Strings.Len(Line) != 0)
                        {
                                for (k = 1; k <=Strings.Len(Line); k++)
                                {
                                    Character = Strings.Mid(Line, k, 1);
                                    if (Character == "\t")
                                    {
                                        XReadData[j] = Convert.ToDouble(Trim(Strings.Mid(Line, 1, k)));
                                        m = k;
                                        break;
                                    }
                                    else if (k == Strings.Len(Line))
                                    {
                                        cReader.Close();
                                        FileClose();
                                        Array.Clear(ft_re, 0, 8912);
                                        Array.Clear(ft_im, 0, 8912);
                                        Array.Clear(ft_power, 0, 8912);
                                        Array.Clear(XReadData, 0, 8912);
                                        return;
                                    }
                                }
                                for (k = (m + 1); k <= Strings.Len(Line); k++)
                                {
                                    Character = Strings.Mid(Line, k, 1);
                                    if (Character == "\t")
                                    {
                                        ft_re[j] = Convert.ToDouble(Trim(Strings.Mid(Line, m + 1, k - m - 1)));
                                        m = k;
                                        break;
                                    }
                                    else if (k == Strings.Len(Line))
                                    {
                                        cReader.Close();
                                        FileClose();
                                        Array.Clear(ft_re, 0, 8912);
                                        Array.Clear(ft_im, 0, 8912);
                                        Array.Clear(ft_power, 0, 8912);
                                        Array.Clear(XReadData, 0, 8912);
                                        return;
                                    }
                                }
                                for (k = (m+1); k <= Strings.Len(Line); k++)
                                {
                                    Character = Strings.Mid(Line, k, 1);
                                    if (Character == "\t") 
                                    {
                                        ft_im[j] = Convert.ToDouble(Trim(Strings.Mid(Line, m + 1, k - m - 1)));
                                        ft_power[j] = Convert.ToDouble(Trim(Strings.Mid(Line, k + 1, Strings.Len(Line) - k)));
                                        break;
                                    }
                                }
                            j = j + 1;
                        }
                        
                        if (cReader.Peek() < 0)
                        {
                            break;
                        }
                        Line = Trim(cReader.ReadLine());
                        if (Line == "[AFT_END]")
                            {
                            break;
                        }
                    }
                }
                catch (Exception)
                {
                    cReader.Close();
                    FileClose();
                    Array.Clear(ft_re, 0, 8912);
                    Array.Clear(ft_im, 0, 8912);
                    Array.Clear(ft_power, 0, 8912);
                    Array.Clear(XReadData, 0, 8912);
                    return;
            }
            cReader.Close();
            FileClose();

            if (rep == 0)
            {
                DataPoints = j;
                for (j = 0; j <= DataPoints - 1; j++)
                {
                    XData[j] = XReadData[j];
                }
            }
            switch (Flg_Target)
            {
                case 12:
                    for (j = 0; j <= DataPoints - 1; j++)
                    {
                        YData[rep, j] = ft_re[j];
                    }
                    break;
                case 13:
                    for (j = 0; j <= DataPoints - 1; j++)
                    {
                        YData[rep, j] = ft_im[j];
                    }
                    break;
                case 14:
                    for (j = 0; j <= DataPoints - 1; j++)
                    {
                        YData[rep, j] = ft_power[j];
                    }
                    break;
                default:
                    Array.Clear(ft_re, 0, 8912);
                    Array.Clear(ft_im, 0, 8912);
                    Array.Clear(ft_power, 0, 8912);
                    Array.Clear(XReadData, 0, 8912);
                    return;
            }
            Flg_ReadData = 0;
            if (rep != 0)
            {
                // Same two-point exact X check as the FT and CF readers.
                for (j = 0; j <=1; j++)
                {
                    if (Math.Abs(XData[j] - XReadData[j]) != 0)
                    {
                         Array.Clear(ft_re, 0, 8912);
                         Array.Clear(ft_im, 0, 8912);
                         Array.Clear(ft_power, 0, 8912);
                         Array.Clear(XReadData, 0, 8912);
                         return;
                    }
                }
            }
            Array.Clear(ft_re, 0, 8912);
            Array.Clear(ft_im, 0, 8912);
            Array.Clear(ft_power, 0, 8912);
            Array.Clear(XReadData, 0, 8912);
            Flg_CheckEnergy = 0;
        }

        //データをＣＳＶファイルで保存する処理
        private void SaveCSVFile(int StartNum, int EndNum, string Name, string XScale, string Scale, string YScale)
        {
            // An existing file is replaced only after a Yes. A No skips this part only, and Create
            // goes on to the next part and still logs every scan.
            if (File.Exists(Name))
            {
                if (MessageBox.Show("Same file name exist.\r\nDo you overwrite ?", "", MessageBoxButtons.YesNo) != DialogResult.Yes)
                {
                    return;
                }
            }
                int file_open;
                int i;
                string OutputLine;
                file_open = FreeFile();
                // FileOpen in Output mode creates the file or replaces its contents, and PrintLine
                // writes each string followed by a line break.
                FileOpen(file_open, Name, OpenMode.Output);
                // Header row: the axis labels and unit in the first cell, then one elapsed time
                // per included scan. Every row ends with a trailing comma.
                OutputLine = XScale + "/"+YScale+"/Time ["+Scale+"],";
                for (i = StartNum; i <= EndNum; i++)
                {
                    // Scans whose include mark is not 0 are left out of both the header and the
                    // data rows, so each column's time and values stay aligned.
                    if (Flg_InputData[i] == 0)
                    {
                        // Convert.ToString prints the double in the current culture's format.
                        OutputLine = OutputLine + Convert.ToString(DiffTime[i]) + ",";
                    }
                }
                PrintLine(file_open, OutputLine);
                int n;
                // One row per point of the reference grid: X, then the Y of each included scan.
                // With scans 0 and 2 included and times 0 and 1.5 min, the header reads E
                // [eV]/Mt/Time [min],0,1.5, and each row is X,Y0,Y2, with a trailing comma.
                for (n = 0; n <= DataPoints - 1; n++)
                {
                    OutputLine = Convert.ToString(XData[n]) + ",";
                    for (i = StartNum; i <= EndNum; i++)
                    {
                        if (Flg_InputData[i] == 0)
                        {
                            OutputLine = OutputLine + Convert.ToString(YData[i, n]) + ",";
                        }
                    }
                    PrintLine(file_open, OutputLine);
                    // Moves the bar across the writing half in proportion to the row number. With
                    // NumData 600, EndNum 599 and DataPoints 501, row 250 gives 599 + 599*250/500
                    // = 898.5, which Math.Round takes to the even 898.
                    ProgBar.Value = Convert.ToInt32(Math.Round((NumData - 1 + (double)EndNum * n / (DataPoints - 1))));
                    Application.DoEvents();
                }
                // FileClose with no argument closes every file opened through FileOpen.
                FileClose();
        }
        //データをｇｎｕｐｌｏｔ用に保存する処理
        private void SaveGnuplotFormat(int StartNum, int EndNum, string Name, string XScale, string Scale, string YScale)
        {
            // Same overwrite prompt as the CSV writer.
            if (File.Exists(Name))
            {
                if (MessageBox.Show("Same file name exist.\r\nDo you overwrite ?", "", MessageBoxButtons.YesNo) != DialogResult.Yes)
                {
                    return;
                }
            }
            int file_open;
            int i, j;
            file_open = FreeFile();
            FileOpen(file_open, Name, OpenMode.Output);
            // TAB(15) and TAB(30) move the print position to columns 15 and 30, so the header and
            // every data line align as time, X, Y.
            PrintLine(file_open, "#Time [" + Trim(Scale) + "]", TAB(15), Trim(XScale), TAB(30), Trim(YScale));
            // Writes one block per included scan: a line for each reference point, then a blank
            // line. Gnuplot reads the blank line as a break, so one scan's last point is not
            // joined to the next scan's first.
            for (j = StartNum; j <= EndNum; j++)
            {
                if (Flg_InputData[j] == 0)
                {
                    for (i = 0; i <= DataPoints - 1; i++)
                    {
                        // The scan's elapsed time is repeated on every line of its block.
                        PrintLine(file_open, Convert.ToString(DiffTime[j]), TAB(15), Convert.ToString(XData[i]), TAB(30), Convert.ToString(YData[j, i]));
                    }
                    // PrintLine with only the file number writes an empty line.
                    PrintLine(file_open);
                }
                    // The bar moves by one per flat scan index, included or not, counting up from
                    // NumData - 1.
                    ProgBar.Value = Convert.ToInt32(Math.Round((NumData - 1) + (double)j));
                    Application.DoEvents();
            }
            FileClose();
        }
        #endregion
        #region Check Event
        //ユーザー指定の読み込みの最大値を切り替えるところ
        private void CBMaxDataNumber_CheckedChanged(object sender, EventArgs e)
        {
            // Checked means split output, flag 0, and the count box is editable only while the box
            // is checked.
            if (CBMaxDataNumber.Checked)
            {
                NudMaxDataNumber.Enabled = true;
                Flg_MaxDataNumber = 0;
            }
            else
            {
                NudMaxDataNumber.Enabled = false;
                Flg_MaxDataNumber = 1;
            }
        }

        //入力するデータファイルのフォーマットを切り替えるところ
        private void CbFileExtension_SelectedIndexChanged(object sender, EventArgs e)
        {
            // The combo index sets the input format: 0 .ex3, 1 .mt, 2 Rex. Only Rex enables the
            // data-type group, and the combo text itself is the extension appended to each data
            // file name.
            switch (CbFileExtension.SelectedIndex)
            {
                case 0:
                    Flg_InputFileFormat = 0;
                    GBRex.Enabled = false;
                    break;
                case 1:
                    Flg_InputFileFormat = 1;
                    GBRex.Enabled = false;
                    break;
                case 2:
                    Flg_InputFileFormat = 2;
                    GBRex.Enabled = true;
                    break;
                default:
                    break;
            }
        }

        //時間の単位を切り替えるところ
        private void RButSec_CheckedChanged(object sender, EventArgs e)
        {
            // Each time-scale handler acts only when its own button becomes checked; the handler
            // of the button being unchecked changes nothing.
            if (RButSec.Checked)
            {
                Flg_TimeScale = 0;
            }
        }
        private void RButMin_CheckedChanged(object sender, EventArgs e)
        {
            if (RButMin.Checked)
            {
                Flg_TimeScale = 1;
            }
        }
        private void RButHr_CheckedChanged(object sender, EventArgs e)
        {
            if (RButHr.Checked)
            {
                Flg_TimeScale = 2;
            }
        }

        //出力形式のフォーマットを切り替えるところ
        private void RButCSVFormat_CheckedChanged(object sender, EventArgs e)
        {
            // Both format radio buttons share a group, so both handlers run on a change, and both
            // leave 0 for CSV and 1 for gnuplot.
            if (RButCSVFormat.Checked)
            {
                Flg_OutPutFileFormat = 0;
            }
            else if (RButCSVFormat.Checked == false)
            {
                Flg_OutPutFileFormat =1;
            }
        }
        private void RButGnuplot_CheckedChanged(object sender, EventArgs e)
        {
            // Mirror of the CSV handler: whichever of the two runs last, the flag matches the
            // checked button.
            if (RButGnuplot.Checked)
            {
                Flg_OutPutFileFormat = 1;
            }
            else if (RButGnuplot.Checked == false)
            {
                Flg_OutPutFileFormat = 0;
            }
        }

        //Rexの時に読み込むデータの種類を指定するところ
        private void CbSelectRexData_SelectedIndexChanged(object sender, EventArgs e)
        {
            // The selected index becomes the data-type number directly. With nothing selected
            // (index -1) it falls to 15, the value Add and Create treat as no type chosen.
            switch (CbSelectRexData.SelectedIndex)
            {
                case 0:
                    Flg_RexData = 0;
                    break;
                case 1:
                    Flg_RexData = 1;
                    break;
                case 2:
                    Flg_RexData = 2;
                    break;
                case 3:
                    Flg_RexData = 3;
                    break;
                case 4:
                    Flg_RexData = 4;
                    break;
                case 5:
                    Flg_RexData= 5;
                    break;
                case 6:
                    Flg_RexData = 6;
                    break;
                case 7:
                    Flg_RexData = 7;
                    break;
                case 8:
                    Flg_RexData = 8;
                    break;
                case 9:
                    Flg_RexData = 9;
                    break;
                case 10:
                    Flg_RexData = 10;
                    break;
                case 11:
                    Flg_RexData = 11;
                    break;
                case 12:
                    Flg_RexData = 12;
                    break;
                case 13:
                    Flg_RexData = 13;
                    break;
                case 14:
                    Flg_RexData = 14;
                    break;
                default:
                    Flg_RexData = 15;
                    break;   
            }
        }

        #endregion
    }
}

/*
 * A window lets the user pick a CPU name from a list loaded through CsvCtrl and then starts a
 * separate GUI program, passing it the XML file that the CSV maps to that name. When the form
 * loads, CsvInitialize reads the CSV and CtrlInitialize fills the combo box; every later handler
 * reads csv, so this order is required. Typing filters the list to names that contain the text,
 * Get CPU fills in a name taken from FindCpuName.Get, and Open starts the GUI and waits for it to
 * exit. comboboxText is the state shared between the key handler and the reset.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.Collections.Generic;
using System.ComponentModel;

namespace OptionBytesGUILauncher
{
    public class Launcher : Form
    {
        private CsvCtrl csv;
        /// <summary>
        /// Holds the last text the key-up filter handled, so a key that leaves the text unchanged
        /// (for example one that only moves the caret) skips the rebuild; CtrlInitialize sets it
        /// back to empty.
        /// </summary>
        private string comboboxText = string.Empty;

        private const string csvPath = @"OptionBytesGUILauncher.Resources.CpuXml.csv";
        private const string guiPath = @"OptionBytesGUI.exe";
        private const string xmlDirectory = @"OptionBytesGUIxml\";

        private IContainer components = null;
        private ComboBox ComboBoxCPU;
        private Button ButtonOpen;
        private GroupBox groupBox1;
        private Button GetCpuNameButton;

        public Launcher()
        {
            InitializeComponent();
        }

        private void Launcher_Load(object sender, EventArgs e)
        {
            // ウィンドウサイズ固定
            this.FormBorderStyle = FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.MinimizeBox = false;

            // CSVの読み込み
            CsvInitialize();

            // コントロールの初期化
            CtrlInitialize();
        }

        // ComboBoxCPUにフォーカスされたときにドロップダウンを開けるイベント
        private void ComboBoxCPU_KeyDown(object sender, KeyEventArgs e)
        {
            // After a filter that matched nothing, Items is empty, so the dropdown stays closed
            // instead of opening on an empty list.
            if (0 < ComboBoxCPU.Items.Count)
            {
                ComboBoxCPU.DroppedDown = true;
            }
        }

        // ComboBoxCPUをオートコンプリートさせるイベント
        private void ComboBoxCPU_KeyUp(object sender, KeyEventArgs e)
        {
            // 半角英数・デリート・バックスペース・スペース以外は無視
            if ((e.KeyCode < Keys.D0 || Keys.D9 < e.KeyCode) &&
                (e.KeyCode < Keys.A || Keys.Z < e.KeyCode) &&
                (e.KeyCode != Keys.Delete && e.KeyCode != Keys.Back && e.KeyCode != Keys.Space))
            {
                return;
            }

            // まったく同じコンボボックスのテキスト
            if (comboboxText == ComboBoxCPU.Text)
            {
                return;
            }

            // Saved before filtering, so the next key-up compares against this text.
            comboboxText = ComboBoxCPU.Text;

            // コンボボックスの表示の更新を一時的にストップ
            ComboBoxCPU.BeginUpdate();

            // カーソルの位置と文字列を分けて格納しておく
            int tmpPosition = ComboBoxCPU.SelectionStart;
            // The caret and the text are restored at the end, so the user's typing and cursor
            // position survive clearing and refilling Items.
            string tmpStr = ComboBoxCPU.Text;

            // はじめのCPUのリストに入力文字列が一致するかを検索
            bool noMatch = true;
            // This first pass only checks whether any name matches; the list is rebuilt in the
            // second pass so a miss does not clear it twice.
            foreach (string cpuName in csv.GetCpuNameList)
            {
                // 入力文字列を部分文字列として含むCPU名
                if (cpuName.Contains(tmpStr)) { noMatch = false; break; }
            }

            // noMatch stays true only when no CPU name contains the text. Contains is case-sensitive,
            // and an empty text matches every name, so deleting everything shows the full list.
            if (noMatch == true)
            {
                // 一致する文字列がないのでドロップダウンを閉じる
                ComboBoxCPU.DroppedDown = false;
                ComboBoxCPU.Items.Clear();
            }
            else
            {
                // 新規のリストを代入
                ComboBoxCPU.Items.Clear();
                foreach (string cpuName in csv.GetCpuNameList)
                {
                    // 入力文字列を部分文字列として含むCPU名
                    if (cpuName.Contains(tmpStr)) { ComboBoxCPU.Items.Add(cpuName); }
                }
            }
                
            ComboBoxCPU.Text = tmpStr;
            ComboBoxCPU.SelectionStart = tmpPosition;

            // コンボボックスの表示の更新を再開
            ComboBoxCPU.EndUpdate();
        }

        // I.S.P-300を使ってCPU名を取得する
        private void GetCpuNameButton_Click(object sender, EventArgs e)
        {
            // 取得に失敗したらnull or string.Emptyになっている
            var cpuName = FindCpuName.Get();
            if (cpuName == null || string.Empty == cpuName)
            {
                MessageBox.Show("CPU名が見つかりませんでした。\n" + "「I.S.P-300 Series Host Program」\nの起動を確認してください。", this.Text, MessageBoxButtons.OK, MessageBoxIcon.Hand);
                return;
            }

            // すでに指定されている場合は何もしない
            if (cpuName == ComboBoxCPU.Text)
            {
                return;
            }

            // 型名抜きで比較する
            cpuName = cpuName.Split(new char[] { ':' })[0];
            // Split keeps the text before the first colon, so "ABC:XYZ" becomes "ABC", and a name
            // with no colon is unchanged. Setting Text does not filter Items; only a key-up does
            // that.
            if (csv.GetCpuNameList.Contains(cpuName))
            {
                ComboBoxCPU.Text = cpuName;
                return;
            }
            // ここまで来たらリストに存在しないCPU
            MessageBox.Show("未対応CPU名が指定されました。", this.Text, MessageBoxButtons.OK, MessageBoxIcon.Hand);
        }

        // OptionBytesGUI.exeを起動する
        private void ButtonOpen_Click(object sender, EventArgs e)
        {
            string cpuName = ComboBoxCPU.Text;
            // The combo box accepts free typing, so only an exact list entry may launch.
            if (csv.GetCpuNameList.Contains(cpuName))
            {
                var process = new Process();
                // Both paths are relative, so the current directory is set to the launcher's
                // folder, giving for example "OptionBytesGUIxml\OptionBytesGUI.exe".
                Environment.CurrentDirectory = Application.StartupPath;
                process.StartInfo.FileName = xmlDirectory + guiPath;
                process.StartInfo.Arguments = xmlDirectory + csv.GetXmlName(ComboBoxCPU.Text);
                try
                {
                    process.Start();
                }
                catch (Win32Exception)
                {
                    // ファイルが指定されたフォルダ内に存在しない
                    MessageBox.Show("GUIが見つかりませんでした。\n" + process.StartInfo.FileName, this.Text, MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    // If the GUI is missing, the launcher closes instead of returning to
                    // selection.
                    this.Close();
                    process.Dispose();
                    return;
                }
                // The form is disabled and WaitForExit blocks the UI thread until the GUI closes,
                // so a second launch cannot start meanwhile.
                this.Enabled = false;
                process.WaitForExit();
                process.Dispose();
                this.Enabled = true;
                // Resets the text, the filter state and the full list for the next selection.
                CtrlInitialize();
            }
            else
            {
                // ここまで来たらリストに存在しないCPU
                MessageBox.Show("未対応CPU名が指定されました。", this.Text, MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
        }

        // CSVの初期設定
        private void CsvInitialize()
        {
            // Read must finish before GetCpuNameList is used anywhere.
            this.csv = new CsvCtrl(csvPath);
            this.csv.Read();
        }

        // Ctrlをカスタマイズして初期化
        private void CtrlInitialize()
        {
            ComboBoxCPU.BeginUpdate();
            ComboBoxCPU.Text = string.Empty;
            comboboxText = string.Empty;
            ComboBoxCPU.Items.Clear();
            ComboBoxCPU.Items.AddRange(csv.GetCpuNameList);
            ComboBoxCPU.EndUpdate();
            // Open starts disabled in InitializeComponent and is enabled only here, after the list
            // is filled.
            ButtonOpen.Enabled = true;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the controls and attaches the handlers, including Load, so the CSV is read before
        /// the form is first shown rather than in the constructor.
        /// </summary>
        private void InitializeComponent()
        {
            this.ComboBoxCPU = new ComboBox();
            this.ButtonOpen = new Button();
            this.groupBox1 = new GroupBox();
            this.GetCpuNameButton = new Button();
            this.groupBox1.SuspendLayout();
            this.SuspendLayout();
            // 
            // ComboBoxCPU
            // 
            this.ComboBoxCPU.FormattingEnabled = true;
            this.ComboBoxCPU.Location = new Point(88, 31);
            this.ComboBoxCPU.Margin = new Padding(3, 4, 3, 4);
            this.ComboBoxCPU.Name = "ComboBoxCPU";
            this.ComboBoxCPU.Size = new Size(226, 23);
            this.ComboBoxCPU.TabIndex = 0;
            this.ComboBoxCPU.KeyDown += new KeyEventHandler(this.ComboBoxCPU_KeyDown);
            this.ComboBoxCPU.KeyUp += new KeyEventHandler(this.ComboBoxCPU_KeyUp);
            // 
            // ButtonOpen
            // 
            this.ButtonOpen.Enabled = false;
            this.ButtonOpen.Location = new Point(6, 66);
            this.ButtonOpen.Margin = new Padding(3, 4, 3, 4);
            this.ButtonOpen.Name = "ButtonOpen";
            this.ButtonOpen.Size = new Size(308, 41);
            this.ButtonOpen.TabIndex = 2;
            this.ButtonOpen.Text = "Open";
            this.ButtonOpen.UseVisualStyleBackColor = true;
            this.ButtonOpen.Click += new EventHandler(this.ButtonOpen_Click);
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.GetCpuNameButton);
            this.groupBox1.Controls.Add(this.ComboBoxCPU);
            this.groupBox1.Controls.Add(this.ButtonOpen);
            this.groupBox1.Font = new Font("Yu Gothic UI", 9F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(128)));
            this.groupBox1.Location = new Point(12, 13);
            this.groupBox1.Margin = new Padding(3, 4, 3, 4);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Padding = new Padding(3, 4, 3, 4);
            this.groupBox1.Size = new Size(320, 115);
            this.groupBox1.TabIndex = 3;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "CPU Select";
            // 
            // GetCpuNameButton
            // 
            this.GetCpuNameButton.Location = new Point(6, 23);
            this.GetCpuNameButton.Name = "GetCpuNameButton";
            this.GetCpuNameButton.Size = new Size(75, 36);
            this.GetCpuNameButton.TabIndex = 3;
            this.GetCpuNameButton.Text = "Get CPU";
            this.GetCpuNameButton.UseVisualStyleBackColor = true;
            this.GetCpuNameButton.Click += new EventHandler(this.GetCpuNameButton_Click);
            // 
            // Launcher
            // 
            this.AutoScaleDimensions = new SizeF(7F, 15F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(344, 141);
            this.Controls.Add(this.groupBox1);
            this.Font = new Font("Yu Gothic UI", 9F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(128)));
            this.Margin = new Padding(3, 4, 3, 4);
            this.Name = "Launcher";
            this.Text = "OptionBytesLauncher";
            this.Load += new EventHandler(this.Launcher_Load);
            this.groupBox1.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}

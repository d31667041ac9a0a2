namespace SeamlessPlayback2
{
    partial class FormTrimmer
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.panelPreview = new System.Windows.Forms.Panel();
            this.buttonPlayPause = new System.Windows.Forms.Button();
            this.trackPos = new System.Windows.Forms.TrackBar();
            this.buttonMarkIn = new System.Windows.Forms.Button();
            this.textBoxIn = new System.Windows.Forms.TextBox();
            this.buttonGoIn = new System.Windows.Forms.Button();
            this.label16 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.buttonGoOut = new System.Windows.Forms.Button();
            this.textBoxOut = new System.Windows.Forms.TextBox();
            this.buttonMarkOut = new System.Windows.Forms.Button();
            this.label2 = new System.Windows.Forms.Label();
            this.buttonGoPos = new System.Windows.Forms.Button();
            this.textBoxPos = new System.Windows.Forms.TextBox();
            this.labelMarks = new System.Windows.Forms.Label();
            this.panelSeek = new System.Windows.Forms.Panel();
            this.checkBoxLoop = new System.Windows.Forms.CheckBox();
            this.timerPos = new System.Windows.Forms.Timer(this.components);
            this.label3 = new System.Windows.Forms.Label();
            this.buttonPlayInOut = new System.Windows.Forms.Button();
            this.textBoxDuration = new System.Windows.Forms.TextBox();
            this.panelAudio = new System.Windows.Forms.Panel();
            this.label4 = new System.Windows.Forms.Label();
            this.labelLevelRight = new System.Windows.Forms.Label();
            this.trackBarRight = new System.Windows.Forms.TrackBar();
            this.label22 = new System.Windows.Forms.Label();
            this.labelLevelLeft = new System.Windows.Forms.Label();
            this.trackBarLeft = new System.Windows.Forms.TrackBar();
            this.label23 = new System.Windows.Forms.Label();
            this.panelBC = new System.Windows.Forms.Panel();
            this.checkBoxBC = new System.Windows.Forms.CheckBox();
            this.buttonResetBC = new System.Windows.Forms.Button();
            this.trackBarContrast = new System.Windows.Forms.TrackBar();
            this.label8 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.trackBarBright = new System.Windows.Forms.TrackBar();
            this.trackBarGain = new System.Windows.Forms.TrackBar();
            this.label6 = new System.Windows.Forms.Label();
            this.panelColors = new System.Windows.Forms.Panel();
            this.checkBoxColor = new System.Windows.Forms.CheckBox();
            this.label13 = new System.Windows.Forms.Label();
            this.trackBarVLevel = new System.Windows.Forms.TrackBar();
            this.trackBarULevel = new System.Windows.Forms.TrackBar();
            this.label14 = new System.Windows.Forms.Label();
            this.buttonResetColors = new System.Windows.Forms.Button();
            this.trackBarYLevel = new System.Windows.Forms.TrackBar();
            this.label9 = new System.Windows.Forms.Label();
            this.label10 = new System.Windows.Forms.Label();
            this.trackBarYGain = new System.Windows.Forms.TrackBar();
            this.trackBarUVGain = new System.Windows.Forms.TrackBar();
            this.label12 = new System.Windows.Forms.Label();
            this.buttonApply = new System.Windows.Forms.Button();
            this.buttonCancel = new System.Windows.Forms.Button();
            this.timerVU = new System.Windows.Forms.Timer(this.components);
            this.panel1 = new System.Windows.Forms.Panel();
            this.labelAR = new System.Windows.Forms.Label();
            this.labelInterlace = new System.Windows.Forms.Label();
            this.comboBoxMaintainAR = new System.Windows.Forms.ComboBox();
            this.comboBoxAR = new System.Windows.Forms.ComboBox();
            this.comboBoxInterlace = new System.Windows.Forms.ComboBox();
            this.label15 = new System.Windows.Forms.Label();
            this.label11 = new System.Windows.Forms.Label();
            this.label7 = new System.Windows.Forms.Label();
            this.panel2 = new System.Windows.Forms.Panel();
            this.numericBL = new System.Windows.Forms.NumericUpDown();
            this.label21 = new System.Windows.Forms.Label();
            this.numericBT = new System.Windows.Forms.NumericUpDown();
            this.label24 = new System.Windows.Forms.Label();
            this.numericBR = new System.Windows.Forms.NumericUpDown();
            this.label25 = new System.Windows.Forms.Label();
            this.numericBB = new System.Windows.Forms.NumericUpDown();
            this.label26 = new System.Windows.Forms.Label();
            this.checkBoxBorders = new System.Windows.Forms.CheckBox();
            this.numericL = new System.Windows.Forms.NumericUpDown();
            this.label17 = new System.Windows.Forms.Label();
            this.numericT = new System.Windows.Forms.NumericUpDown();
            this.label18 = new System.Windows.Forms.Label();
            this.numericR = new System.Windows.Forms.NumericUpDown();
            this.label19 = new System.Windows.Forms.Label();
            this.numericB = new System.Windows.Forms.NumericUpDown();
            this.label20 = new System.Windows.Forms.Label();
            this.checkBoxCrop = new System.Windows.Forms.CheckBox();
            ((System.ComponentModel.ISupportInitialize)(this.trackPos)).BeginInit();
            this.panelSeek.SuspendLayout();
            this.panelAudio.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarRight)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarLeft)).BeginInit();
            this.panelBC.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarContrast)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarBright)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarGain)).BeginInit();
            this.panelColors.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarVLevel)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarULevel)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarYLevel)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarYGain)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarUVGain)).BeginInit();
            this.panel1.SuspendLayout();
            this.panel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericBL)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericBT)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericBR)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericBB)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericL)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericT)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericR)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericB)).BeginInit();
            this.SuspendLayout();
            // 
            // panelPreview
            // 
            this.panelPreview.BackColor = System.Drawing.Color.DodgerBlue;
            this.panelPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.panelPreview.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.panelPreview.Location = new System.Drawing.Point(4, 4);
            this.panelPreview.Name = "panelPreview";
            this.panelPreview.Size = new System.Drawing.Size(720, 540);
            this.panelPreview.TabIndex = 111;
            // 
            // buttonPlayPause
            // 
            this.buttonPlayPause.Location = new System.Drawing.Point(640, 5);
            this.buttonPlayPause.Name = "buttonPlayPause";
            this.buttonPlayPause.Size = new System.Drawing.Size(75, 23);
            this.buttonPlayPause.TabIndex = 112;
            this.buttonPlayPause.Text = "Play";
            this.buttonPlayPause.UseVisualStyleBackColor = true;
            this.buttonPlayPause.Click += new System.EventHandler(this.buttonPlayPause_Click);
            // 
            // trackPos
            // 
            this.trackPos.AutoSize = false;
            this.trackPos.LargeChange = 1;
            this.trackPos.Location = new System.Drawing.Point(-7, 5);
            this.trackPos.Maximum = 1000;
            this.trackPos.Name = "trackPos";
            this.trackPos.Size = new System.Drawing.Size(648, 22);
            this.trackPos.TabIndex = 113;
            this.trackPos.TickFrequency = 10;
            this.trackPos.TickStyle = System.Windows.Forms.TickStyle.TopLeft;
            this.trackPos.MouseCaptureChanged += new System.EventHandler(this.trackPos_MouseCaptureChanged);
            this.trackPos.Scroll += new System.EventHandler(this.trackPos_Scroll);
            this.trackPos.MouseDown += new System.Windows.Forms.MouseEventHandler(this.trackPos_MouseDown);
            // 
            // buttonMarkIn
            // 
            this.buttonMarkIn.Location = new System.Drawing.Point(113, 551);
            this.buttonMarkIn.Name = "buttonMarkIn";
            this.buttonMarkIn.Size = new System.Drawing.Size(48, 22);
            this.buttonMarkIn.TabIndex = 114;
            this.buttonMarkIn.Text = "Mark";
            this.buttonMarkIn.UseVisualStyleBackColor = true;
            this.buttonMarkIn.Click += new System.EventHandler(this.buttonMarkIn_Click);
            // 
            // textBoxIn
            // 
            this.textBoxIn.Location = new System.Drawing.Point(27, 552);
            this.textBoxIn.Name = "textBoxIn";
            this.textBoxIn.Size = new System.Drawing.Size(64, 20);
            this.textBoxIn.TabIndex = 115;
            this.textBoxIn.Text = "00:00:00:00";
            this.textBoxIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.textBoxIn.KeyDown += new System.Windows.Forms.KeyEventHandler(this.textBoxIn_KeyDown);
            // 
            // buttonGoIn
            // 
            this.buttonGoIn.Location = new System.Drawing.Point(90, 551);
            this.buttonGoIn.Name = "buttonGoIn";
            this.buttonGoIn.Size = new System.Drawing.Size(20, 22);
            this.buttonGoIn.TabIndex = 117;
            this.buttonGoIn.Text = "<";
            this.buttonGoIn.UseVisualStyleBackColor = true;
            this.buttonGoIn.Click += new System.EventHandler(this.buttonGoIn_Click);
            // 
            // label16
            // 
            this.label16.AutoSize = true;
            this.label16.Location = new System.Drawing.Point(4, 556);
            this.label16.Name = "label16";
            this.label16.Size = new System.Drawing.Size(21, 13);
            this.label16.TabIndex = 118;
            this.label16.Text = "IN:";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(166, 556);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(33, 13);
            this.label1.TabIndex = 122;
            this.label1.Text = "OUT:";
            // 
            // buttonGoOut
            // 
            this.buttonGoOut.Location = new System.Drawing.Point(264, 551);
            this.buttonGoOut.Name = "buttonGoOut";
            this.buttonGoOut.Size = new System.Drawing.Size(20, 22);
            this.buttonGoOut.TabIndex = 121;
            this.buttonGoOut.Text = "<";
            this.buttonGoOut.UseVisualStyleBackColor = true;
            this.buttonGoOut.Click += new System.EventHandler(this.buttonGoOut_Click);
            // 
            // textBoxOut
            // 
            this.textBoxOut.Location = new System.Drawing.Point(201, 552);
            this.textBoxOut.Name = "textBoxOut";
            this.textBoxOut.Size = new System.Drawing.Size(64, 20);
            this.textBoxOut.TabIndex = 120;
            this.textBoxOut.Text = "00:00:00:00";
            this.textBoxOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.textBoxOut.KeyDown += new System.Windows.Forms.KeyEventHandler(this.textBoxOut_KeyDown);
            // 
            // buttonMarkOut
            // 
            this.buttonMarkOut.Location = new System.Drawing.Point(288, 551);
            this.buttonMarkOut.Name = "buttonMarkOut";
            this.buttonMarkOut.Size = new System.Drawing.Size(48, 22);
            this.buttonMarkOut.TabIndex = 119;
            this.buttonMarkOut.Text = "Mark";
            this.buttonMarkOut.UseVisualStyleBackColor = true;
            this.buttonMarkOut.Click += new System.EventHandler(this.buttonMarkOut_Click);
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(606, 555);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(32, 13);
            this.label2.TabIndex = 125;
            this.label2.Text = "POS:";
            // 
            // buttonGoPos
            // 
            this.buttonGoPos.Location = new System.Drawing.Point(704, 550);
            this.buttonGoPos.Name = "buttonGoPos";
            this.buttonGoPos.Size = new System.Drawing.Size(20, 22);
            this.buttonGoPos.TabIndex = 124;
            this.buttonGoPos.Text = "<";
            this.buttonGoPos.UseVisualStyleBackColor = true;
            this.buttonGoPos.Click += new System.EventHandler(this.buttonGoPos_Click);
            // 
            // textBoxPos
            // 
            this.textBoxPos.Location = new System.Drawing.Point(641, 551);
            this.textBoxPos.Name = "textBoxPos";
            this.textBoxPos.Size = new System.Drawing.Size(64, 20);
            this.textBoxPos.TabIndex = 123;
            this.textBoxPos.Text = "00:00:00:00";
            this.textBoxPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.textBoxPos.KeyDown += new System.Windows.Forms.KeyEventHandler(this.textBoxPos_KeyDown);
            // 
            // labelMarks
            // 
            this.labelMarks.BackColor = System.Drawing.Color.Lime;
            this.labelMarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.labelMarks.Location = new System.Drawing.Point(5, 9);
            this.labelMarks.Name = "labelMarks";
            this.labelMarks.Size = new System.Drawing.Size(629, 6);
            this.labelMarks.TabIndex = 126;
            // 
            // panelSeek
            // 
            this.panelSeek.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.panelSeek.Controls.Add(this.buttonPlayPause);
            this.panelSeek.Controls.Add(this.labelMarks);
            this.panelSeek.Controls.Add(this.trackPos);
            this.panelSeek.Location = new System.Drawing.Point(4, 579);
            this.panelSeek.Name = "panelSeek";
            this.panelSeek.Size = new System.Drawing.Size(720, 32);
            this.panelSeek.TabIndex = 127;
            // 
            // checkBoxLoop
            // 
            this.checkBoxLoop.AutoSize = true;
            this.checkBoxLoop.Location = new System.Drawing.Point(482, 554);
            this.checkBoxLoop.Name = "checkBoxLoop";
            this.checkBoxLoop.Size = new System.Drawing.Size(50, 17);
            this.checkBoxLoop.TabIndex = 128;
            this.checkBoxLoop.Text = "Loop";
            this.checkBoxLoop.UseVisualStyleBackColor = true;
            this.checkBoxLoop.CheckedChanged += new System.EventHandler(this.checkBoxLoop_CheckedChanged);
            // 
            // timerPos
            // 
            this.timerPos.Interval = 30;
            this.timerPos.Tick += new System.EventHandler(this.timerPos_Tick);
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(343, 555);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(34, 13);
            this.label3.TabIndex = 131;
            this.label3.Text = "DUR:";
            // 
            // buttonPlayInOut
            // 
            this.buttonPlayInOut.Location = new System.Drawing.Point(441, 550);
            this.buttonPlayInOut.Name = "buttonPlayInOut";
            this.buttonPlayInOut.Size = new System.Drawing.Size(35, 22);
            this.buttonPlayInOut.TabIndex = 130;
            this.buttonPlayInOut.Text = "[ > ]";
            this.buttonPlayInOut.UseVisualStyleBackColor = true;
            this.buttonPlayInOut.Click += new System.EventHandler(this.buttonPlayInOut_Click);
            // 
            // textBoxDuration
            // 
            this.textBoxDuration.Location = new System.Drawing.Point(378, 551);
            this.textBoxDuration.Name = "textBoxDuration";
            this.textBoxDuration.Size = new System.Drawing.Size(64, 20);
            this.textBoxDuration.TabIndex = 129;
            this.textBoxDuration.Text = "00:00:00:00";
            this.textBoxDuration.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.textBoxDuration.KeyDown += new System.Windows.Forms.KeyEventHandler(this.textBoxDuration_KeyDown);
            // 
            // panelAudio
            // 
            this.panelAudio.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.panelAudio.Controls.Add(this.label4);
            this.panelAudio.Controls.Add(this.labelLevelRight);
            this.panelAudio.Controls.Add(this.trackBarRight);
            this.panelAudio.Controls.Add(this.label22);
            this.panelAudio.Controls.Add(this.labelLevelLeft);
            this.panelAudio.Controls.Add(this.trackBarLeft);
            this.panelAudio.Controls.Add(this.label23);
            this.panelAudio.Location = new System.Drawing.Point(728, 135);
            this.panelAudio.Name = "panelAudio";
            this.panelAudio.Size = new System.Drawing.Size(248, 74);
            this.panelAudio.TabIndex = 132;
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(6, 5);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(63, 13);
            this.label4.TabIndex = 102;
            this.label4.Text = "Audio Level";
            // 
            // labelLevelRight
            // 
            this.labelLevelRight.BackColor = System.Drawing.Color.Lime;
            this.labelLevelRight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.labelLevelRight.Location = new System.Drawing.Point(38, 47);
            this.labelLevelRight.Name = "labelLevelRight";
            this.labelLevelRight.Size = new System.Drawing.Size(200, 6);
            this.labelLevelRight.TabIndex = 101;
            // 
            // trackBarRight
            // 
            this.trackBarRight.AutoSize = false;
            this.trackBarRight.Location = new System.Drawing.Point(34, 44);
            this.trackBarRight.Maximum = 30;
            this.trackBarRight.Minimum = -60;
            this.trackBarRight.Name = "trackBarRight";
            this.trackBarRight.Size = new System.Drawing.Size(211, 18);
            this.trackBarRight.TabIndex = 100;
            this.trackBarRight.TickFrequency = 10;
            this.trackBarRight.TickStyle = System.Windows.Forms.TickStyle.TopLeft;
            this.trackBarRight.Scroll += new System.EventHandler(this.trackBarRight_Scroll);
            // 
            // label22
            // 
            this.label22.AutoSize = true;
            this.label22.Location = new System.Drawing.Point(3, 47);
            this.label22.Name = "label22";
            this.label22.Size = new System.Drawing.Size(35, 13);
            this.label22.TabIndex = 99;
            this.label22.Text = "Right:";
            // 
            // labelLevelLeft
            // 
            this.labelLevelLeft.BackColor = System.Drawing.Color.Lime;
            this.labelLevelLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.labelLevelLeft.Location = new System.Drawing.Point(38, 25);
            this.labelLevelLeft.Name = "labelLevelLeft";
            this.labelLevelLeft.Size = new System.Drawing.Size(200, 6);
            this.labelLevelLeft.TabIndex = 57;
            // 
            // trackBarLeft
            // 
            this.trackBarLeft.AutoSize = false;
            this.trackBarLeft.Location = new System.Drawing.Point(34, 22);
            this.trackBarLeft.Maximum = 30;
            this.trackBarLeft.Minimum = -60;
            this.trackBarLeft.Name = "trackBarLeft";
            this.trackBarLeft.Size = new System.Drawing.Size(212, 18);
            this.trackBarLeft.TabIndex = 98;
            this.trackBarLeft.TickFrequency = 10;
            this.trackBarLeft.TickStyle = System.Windows.Forms.TickStyle.TopLeft;
            this.trackBarLeft.Scroll += new System.EventHandler(this.trackBarLeft_Scroll);
            // 
            // label23
            // 
            this.label23.AutoSize = true;
            this.label23.Location = new System.Drawing.Point(10, 25);
            this.label23.Name = "label23";
            this.label23.Size = new System.Drawing.Size(28, 13);
            this.label23.TabIndex = 97;
            this.label23.Text = "Left:";
            // 
            // panelBC
            // 
            this.panelBC.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.panelBC.Controls.Add(this.checkBoxBC);
            this.panelBC.Controls.Add(this.buttonResetBC);
            this.panelBC.Controls.Add(this.trackBarContrast);
            this.panelBC.Controls.Add(this.label8);
            this.panelBC.Controls.Add(this.label5);
            this.panelBC.Controls.Add(this.trackBarBright);
            this.panelBC.Controls.Add(this.trackBarGain);
            this.panelBC.Controls.Add(this.label6);
            this.panelBC.Location = new System.Drawing.Point(728, 312);
            this.panelBC.Name = "panelBC";
            this.panelBC.Size = new System.Drawing.Size(248, 107);
            this.panelBC.TabIndex = 133;
            // 
            // checkBoxBC
            // 
            this.checkBoxBC.AutoSize = true;
            this.checkBoxBC.Location = new System.Drawing.Point(6, 5);
            this.checkBoxBC.Name = "checkBoxBC";
            this.checkBoxBC.Size = new System.Drawing.Size(123, 17);
            this.checkBoxBC.TabIndex = 110;
            this.checkBoxBC.Text = "Brghtness / Contrast";
            this.checkBoxBC.UseVisualStyleBackColor = true;
            this.checkBoxBC.CheckedChanged += new System.EventHandler(this.checkBoxBC_CheckedChanged);
            // 
            // buttonResetBC
            // 
            this.buttonResetBC.Location = new System.Drawing.Point(163, 5);
            this.buttonResetBC.Name = "buttonResetBC";
            this.buttonResetBC.Size = new System.Drawing.Size(75, 23);
            this.buttonResetBC.TabIndex = 109;
            this.buttonResetBC.Text = "Reset All";
            this.buttonResetBC.UseVisualStyleBackColor = true;
            this.buttonResetBC.Click += new System.EventHandler(this.buttonResetBC_Click);
            // 
            // trackBarContrast
            // 
            this.trackBarContrast.AutoSize = false;
            this.trackBarContrast.Location = new System.Drawing.Point(59, 77);
            this.trackBarContrast.Maximum = 100;
            this.trackBarContrast.Minimum = -100;
            this.trackBarContrast.Name = "trackBarContrast";
            this.trackBarContrast.Size = new System.Drawing.Size(186, 18);
            this.trackBarContrast.TabIndex = 108;
            this.trackBarContrast.TickFrequency = 10;
            this.trackBarContrast.TickStyle = System.Windows.Forms.TickStyle.TopLeft;
            this.trackBarContrast.Scroll += new System.EventHandler(this.trackBarBC_Scroll);
            // 
            // label8
            // 
            this.label8.Location = new System.Drawing.Point(3, 83);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(59, 13);
            this.label8.TabIndex = 107;
            this.label8.Text = "Contrast:";
            this.label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // label5
            // 
            this.label5.Location = new System.Drawing.Point(3, 62);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(59, 13);
            this.label5.TabIndex = 106;
            this.label5.Text = "Brightness:";
            this.label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // trackBarBright
            // 
            this.trackBarBright.AutoSize = false;
            this.trackBarBright.Location = new System.Drawing.Point(59, 55);
            this.trackBarBright.Maximum = 100;
            this.trackBarBright.Minimum = -100;
            this.trackBarBright.Name = "trackBarBright";
            this.trackBarBright.Size = new System.Drawing.Size(186, 18);
            this.trackBarBright.TabIndex = 104;
            this.trackBarBright.TickFrequency = 10;
            this.trackBarBright.TickStyle = System.Windows.Forms.TickStyle.TopLeft;
            this.trackBarBright.Scroll += new System.EventHandler(this.trackBarBC_Scroll);
            // 
            // trackBarGain
            // 
            this.trackBarGain.AutoSize = false;
            this.trackBarGain.Location = new System.Drawing.Point(59, 33);
            this.trackBarGain.Maximum = 200;
            this.trackBarGain.Name = "trackBarGain";
            this.trackBarGain.Size = new System.Drawing.Size(186, 18);
            this.trackBarGain.TabIndex = 102;
            this.trackBarGain.TickFrequency = 10;
            this.trackBarGain.TickStyle = System.Windows.Forms.TickStyle.TopLeft;
            this.trackBarGain.Value = 100;
            this.trackBarGain.Scroll += new System.EventHandler(this.trackBarBC_Scroll);
            // 
            // label6
            // 
            this.label6.Location = new System.Drawing.Point(3, 41);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(59, 13);
            this.label6.TabIndex = 101;
            this.label6.Text = "Gain:";
            this.label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // panelColors
            // 
            this.panelColors.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.panelColors.Controls.Add(this.checkBoxColor);
            this.panelColors.Controls.Add(this.label13);
            this.panelColors.Controls.Add(this.trackBarVLevel);
            this.panelColors.Controls.Add(this.trackBarULevel);
            this.panelColors.Controls.Add(this.label14);
            this.panelColors.Controls.Add(this.buttonResetColors);
            this.panelColors.Controls.Add(this.trackBarYLevel);
            this.panelColors.Controls.Add(this.label9);
            this.panelColors.Controls.Add(this.label10);
            this.panelColors.Controls.Add(this.trackBarYGain);
            this.panelColors.Controls.Add(this.trackBarUVGain);
            this.panelColors.Controls.Add(this.label12);
            this.panelColors.Location = new System.Drawing.Point(728, 423);
            this.panelColors.Name = "panelColors";
            this.panelColors.Size = new System.Drawing.Size(248, 154);
            this.panelColors.TabIndex = 134;
            // 
            // checkBoxColor
            // 
            this.checkBoxColor.AutoSize = true;
            this.checkBoxColor.Location = new System.Drawing.Point(6, 5);
            this.checkBoxColor.Name = "checkBoxColor";
            this.checkBoxColor.Size = new System.Drawing.Size(101, 17);
            this.checkBoxColor.TabIndex = 115;
            this.checkBoxColor.Text = "Color Correction";
            this.checkBoxColor.UseVisualStyleBackColor = true;
            this.checkBoxColor.CheckedChanged += new System.EventHandler(this.checkBoxColor_CheckedChanged);
            // 
            // label13
            // 
            this.label13.Location = new System.Drawing.Point(3, 130);
            this.label13.Name = "label13";
            this.label13.Size = new System.Drawing.Size(59, 13);
            this.label13.TabIndex = 114;
            this.label13.Text = "V Level:";
            this.label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // trackBarVLevel
            // 
            this.trackBarVLevel.AutoSize = false;
            this.trackBarVLevel.Location = new System.Drawing.Point(59, 124);
            this.trackBarVLevel.Maximum = 100;
            this.trackBarVLevel.Minimum = -100;
            this.trackBarVLevel.Name = "trackBarVLevel";
            this.trackBarVLevel.Size = new System.Drawing.Size(186, 18);
            this.trackBarVLevel.TabIndex = 113;
            this.trackBarVLevel.TickFrequency = 10;
            this.trackBarVLevel.TickStyle = System.Windows.Forms.TickStyle.TopLeft;
            this.trackBarVLevel.Scroll += new System.EventHandler(this.trackBarColors_Scroll);
            // 
            // trackBarULevel
            // 
            this.trackBarULevel.AutoSize = false;
            this.trackBarULevel.Location = new System.Drawing.Point(59, 101);
            this.trackBarULevel.Maximum = 100;
            this.trackBarULevel.Minimum = -100;
            this.trackBarULevel.Name = "trackBarULevel";
            this.trackBarULevel.Size = new System.Drawing.Size(186, 18);
            this.trackBarULevel.TabIndex = 112;
            this.trackBarULevel.TickFrequency = 10;
            this.trackBarULevel.TickStyle = System.Windows.Forms.TickStyle.TopLeft;
            this.trackBarULevel.Scroll += new System.EventHandler(this.trackBarColors_Scroll);
            // 
            // label14
            // 
            this.label14.Location = new System.Drawing.Point(3, 107);
            this.label14.Name = "label14";
            this.label14.Size = new System.Drawing.Size(59, 13);
            this.label14.TabIndex = 111;
            this.label14.Text = "U Level:";
            this.label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // buttonResetColors
            // 
            this.buttonResetColors.Location = new System.Drawing.Point(163, 5);
            this.buttonResetColors.Name = "buttonResetColors";
            this.buttonResetColors.Size = new System.Drawing.Size(75, 23);
            this.buttonResetColors.TabIndex = 110;
            this.buttonResetColors.Text = "Reset All";
            this.buttonResetColors.UseVisualStyleBackColor = true;
            this.buttonResetColors.Click += new System.EventHandler(this.buttonResetColors_Click);
            // 
            // trackBarYLevel
            // 
            this.trackBarYLevel.AutoSize = false;
            this.trackBarYLevel.Location = new System.Drawing.Point(59, 78);
            this.trackBarYLevel.Maximum = 100;
            this.trackBarYLevel.Minimum = -100;
            this.trackBarYLevel.Name = "trackBarYLevel";
            this.trackBarYLevel.Size = new System.Drawing.Size(186, 18);
            this.trackBarYLevel.TabIndex = 108;
            this.trackBarYLevel.TickFrequency = 10;
            this.trackBarYLevel.TickStyle = System.Windows.Forms.TickStyle.TopLeft;
            this.trackBarYLevel.Scroll += new System.EventHandler(this.trackBarColors_Scroll);
            // 
            // label9
            // 
            this.label9.Location = new System.Drawing.Point(3, 84);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(59, 13);
            this.label9.TabIndex = 107;
            this.label9.Text = "Y Level:";
            this.label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // label10
            // 
            this.label10.Location = new System.Drawing.Point(3, 61);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(59, 13);
            this.label10.TabIndex = 106;
            this.label10.Text = "Y Gain:";
            this.label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // trackBarYGain
            // 
            this.trackBarYGain.AutoSize = false;
            this.trackBarYGain.Location = new System.Drawing.Point(59, 55);
            this.trackBarYGain.Maximum = 200;
            this.trackBarYGain.Name = "trackBarYGain";
            this.trackBarYGain.Size = new System.Drawing.Size(186, 18);
            this.trackBarYGain.TabIndex = 104;
            this.trackBarYGain.TickFrequency = 10;
            this.trackBarYGain.TickStyle = System.Windows.Forms.TickStyle.TopLeft;
            this.trackBarYGain.Value = 100;
            this.trackBarYGain.Scroll += new System.EventHandler(this.trackBarColors_Scroll);
            // 
            // trackBarUVGain
            // 
            this.trackBarUVGain.AutoSize = false;
            this.trackBarUVGain.Location = new System.Drawing.Point(59, 32);
            this.trackBarUVGain.Maximum = 200;
            this.trackBarUVGain.Name = "trackBarUVGain";
            this.trackBarUVGain.Size = new System.Drawing.Size(186, 18);
            this.trackBarUVGain.TabIndex = 102;
            this.trackBarUVGain.TickFrequency = 10;
            this.trackBarUVGain.TickStyle = System.Windows.Forms.TickStyle.TopLeft;
            this.trackBarUVGain.Value = 100;
            this.trackBarUVGain.Scroll += new System.EventHandler(this.trackBarColors_Scroll);
            // 
            // label12
            // 
            this.label12.Location = new System.Drawing.Point(3, 40);
            this.label12.Name = "label12";
            this.label12.Size = new System.Drawing.Size(59, 13);
            this.label12.TabIndex = 101;
            this.label12.Text = "UV Gain:";
            this.label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // buttonApply
            // 
            this.buttonApply.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.buttonApply.Location = new System.Drawing.Point(781, 584);
            this.buttonApply.Name = "buttonApply";
            this.buttonApply.Size = new System.Drawing.Size(75, 23);
            this.buttonApply.TabIndex = 135;
            this.buttonApply.Text = "Apply";
            this.buttonApply.UseVisualStyleBackColor = true;
            this.buttonApply.Click += new System.EventHandler(this.buttonApply_Click);
            // 
            // buttonCancel
            // 
            this.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.buttonCancel.Location = new System.Drawing.Point(862, 584);
            this.buttonCancel.Name = "buttonCancel";
            this.buttonCancel.Size = new System.Drawing.Size(75, 23);
            this.buttonCancel.TabIndex = 136;
            this.buttonCancel.Text = "Cancel";
            this.buttonCancel.UseVisualStyleBackColor = true;
            this.buttonCancel.Click += new System.EventHandler(this.buttonCancel_Click);
            // 
            // timerVU
            // 
            this.timerVU.Tick += new System.EventHandler(this.timerVU_Tick);
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.panel1.Controls.Add(this.labelAR);
            this.panel1.Controls.Add(this.labelInterlace);
            this.panel1.Controls.Add(this.comboBoxMaintainAR);
            this.panel1.Controls.Add(this.comboBoxAR);
            this.panel1.Controls.Add(this.comboBoxInterlace);
            this.panel1.Controls.Add(this.label15);
            this.panel1.Controls.Add(this.label11);
            this.panel1.Controls.Add(this.label7);
            this.panel1.Location = new System.Drawing.Point(728, 4);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(248, 127);
            this.panel1.TabIndex = 137;
            // 
            // labelAR
            // 
            this.labelAR.Location = new System.Drawing.Point(83, 75);
            this.labelAR.Name = "labelAR";
            this.labelAR.Size = new System.Drawing.Size(156, 18);
            this.labelAR.TabIndex = 7;
            this.labelAR.Text = "Original:";
            this.labelAR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // labelInterlace
            // 
            this.labelInterlace.Location = new System.Drawing.Point(83, 30);
            this.labelInterlace.Name = "labelInterlace";
            this.labelInterlace.Size = new System.Drawing.Size(156, 18);
            this.labelInterlace.TabIndex = 6;
            this.labelInterlace.Text = "Original:";
            this.labelInterlace.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // comboBoxMaintainAR
            // 
            this.comboBoxMaintainAR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxMaintainAR.FormattingEnabled = true;
            this.comboBoxMaintainAR.Location = new System.Drawing.Point(84, 99);
            this.comboBoxMaintainAR.Name = "comboBoxMaintainAR";
            this.comboBoxMaintainAR.Size = new System.Drawing.Size(156, 21);
            this.comboBoxMaintainAR.TabIndex = 5;
            this.comboBoxMaintainAR.SelectedIndexChanged += new System.EventHandler(this.comboBoxMaintainAR_SelectedIndexChanged);
            // 
            // comboBoxAR
            // 
            this.comboBoxAR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxAR.FormattingEnabled = true;
            this.comboBoxAR.Location = new System.Drawing.Point(83, 54);
            this.comboBoxAR.Name = "comboBoxAR";
            this.comboBoxAR.Size = new System.Drawing.Size(156, 21);
            this.comboBoxAR.TabIndex = 4;
            this.comboBoxAR.SelectedIndexChanged += new System.EventHandler(this.comboBoxAR_SelectedIndexChanged);
            // 
            // comboBoxInterlace
            // 
            this.comboBoxInterlace.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxInterlace.FormattingEnabled = true;
            this.comboBoxInterlace.Location = new System.Drawing.Point(83, 7);
            this.comboBoxInterlace.Name = "comboBoxInterlace";
            this.comboBoxInterlace.Size = new System.Drawing.Size(156, 21);
            this.comboBoxInterlace.TabIndex = 3;
            this.comboBoxInterlace.SelectedIndexChanged += new System.EventHandler(this.comboBoxInterlace_SelectedIndexChanged);
            // 
            // label15
            // 
            this.label15.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(202)))), ((int)(((byte)(212)))), ((int)(((byte)(224)))));
            this.label15.Location = new System.Drawing.Point(6, 54);
            this.label15.Name = "label15";
            this.label15.Size = new System.Drawing.Size(71, 39);
            this.label15.TabIndex = 2;
            this.label15.Text = "Aspect Ratio:";
            this.label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // label11
            // 
            this.label11.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(202)))), ((int)(((byte)(212)))), ((int)(((byte)(224)))));
            this.label11.Location = new System.Drawing.Point(6, 99);
            this.label11.Name = "label11";
            this.label11.Size = new System.Drawing.Size(71, 21);
            this.label11.TabIndex = 1;
            this.label11.Text = "Maintian AR:";
            this.label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // label7
            // 
            this.label7.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(202)))), ((int)(((byte)(212)))), ((int)(((byte)(224)))));
            this.label7.Location = new System.Drawing.Point(6, 7);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(71, 41);
            this.label7.TabIndex = 0;
            this.label7.Text = "Interlacing:";
            this.label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // panel2
            // 
            this.panel2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.panel2.Controls.Add(this.numericBL);
            this.panel2.Controls.Add(this.label21);
            this.panel2.Controls.Add(this.numericBT);
            this.panel2.Controls.Add(this.label24);
            this.panel2.Controls.Add(this.numericBR);
            this.panel2.Controls.Add(this.label25);
            this.panel2.Controls.Add(this.numericBB);
            this.panel2.Controls.Add(this.label26);
            this.panel2.Controls.Add(this.checkBoxBorders);
            this.panel2.Controls.Add(this.numericL);
            this.panel2.Controls.Add(this.label17);
            this.panel2.Controls.Add(this.numericT);
            this.panel2.Controls.Add(this.label18);
            this.panel2.Controls.Add(this.numericR);
            this.panel2.Controls.Add(this.label19);
            this.panel2.Controls.Add(this.numericB);
            this.panel2.Controls.Add(this.label20);
            this.panel2.Controls.Add(this.checkBoxCrop);
            this.panel2.Location = new System.Drawing.Point(728, 213);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(248, 95);
            this.panel2.TabIndex = 138;
            // 
            // numericBL
            // 
            this.numericBL.Increment = new decimal(new int[] {
            2,
            0,
            0,
            0});
            this.numericBL.Location = new System.Drawing.Point(14, 67);
            this.numericBL.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numericBL.Name = "numericBL";
            this.numericBL.Size = new System.Drawing.Size(45, 20);
            this.numericBL.TabIndex = 139;
            this.numericBL.ValueChanged += new System.EventHandler(this.numericBorderCrop_ValueChanged);
            // 
            // label21
            // 
            this.label21.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.label21.Location = new System.Drawing.Point(1, 67);
            this.label21.Name = "label21";
            this.label21.Size = new System.Drawing.Size(9, 20);
            this.label21.TabIndex = 140;
            this.label21.Text = "L";
            this.label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // numericBT
            // 
            this.numericBT.Increment = new decimal(new int[] {
            2,
            0,
            0,
            0});
            this.numericBT.Location = new System.Drawing.Point(74, 67);
            this.numericBT.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numericBT.Name = "numericBT";
            this.numericBT.Size = new System.Drawing.Size(45, 20);
            this.numericBT.TabIndex = 141;
            this.numericBT.ValueChanged += new System.EventHandler(this.numericBorderCrop_ValueChanged);
            // 
            // label24
            // 
            this.label24.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.label24.Location = new System.Drawing.Point(60, 67);
            this.label24.Name = "label24";
            this.label24.Size = new System.Drawing.Size(12, 20);
            this.label24.TabIndex = 142;
            this.label24.Text = "T";
            this.label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // numericBR
            // 
            this.numericBR.Increment = new decimal(new int[] {
            2,
            0,
            0,
            0});
            this.numericBR.Location = new System.Drawing.Point(137, 67);
            this.numericBR.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numericBR.Name = "numericBR";
            this.numericBR.Size = new System.Drawing.Size(45, 20);
            this.numericBR.TabIndex = 143;
            this.numericBR.ValueChanged += new System.EventHandler(this.numericBorderCrop_ValueChanged);
            // 
            // label25
            // 
            this.label25.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.label25.Location = new System.Drawing.Point(120, 67);
            this.label25.Name = "label25";
            this.label25.Size = new System.Drawing.Size(13, 20);
            this.label25.TabIndex = 144;
            this.label25.Text = "R";
            this.label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // numericBB
            // 
            this.numericBB.Increment = new decimal(new int[] {
            2,
            0,
            0,
            0});
            this.numericBB.Location = new System.Drawing.Point(199, 67);
            this.numericBB.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numericBB.Name = "numericBB";
            this.numericBB.Size = new System.Drawing.Size(45, 20);
            this.numericBB.TabIndex = 145;
            this.numericBB.ValueChanged += new System.EventHandler(this.numericBorderCrop_ValueChanged);
            // 
            // label26
            // 
            this.label26.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.label26.Location = new System.Drawing.Point(185, 67);
            this.label26.Name = "label26";
            this.label26.Size = new System.Drawing.Size(11, 20);
            this.label26.TabIndex = 146;
            this.label26.Text = "B";
            this.label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // checkBoxBorders
            // 
            this.checkBoxBorders.AutoSize = true;
            this.checkBoxBorders.Location = new System.Drawing.Point(6, 48);
            this.checkBoxBorders.Name = "checkBoxBorders";
            this.checkBoxBorders.Size = new System.Drawing.Size(62, 17);
            this.checkBoxBorders.TabIndex = 138;
            this.checkBoxBorders.Text = "Borders";
            this.checkBoxBorders.UseVisualStyleBackColor = true;
            this.checkBoxBorders.CheckedChanged += new System.EventHandler(this.checkBoxBorders_CheckedChanged);
            // 
            // numericL
            // 
            this.numericL.Increment = new decimal(new int[] {
            2,
            0,
            0,
            0});
            this.numericL.Location = new System.Drawing.Point(14, 22);
            this.numericL.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numericL.Minimum = new decimal(new int[] {
            1000,
            0,
            0,
            -2147483648});
            this.numericL.Name = "numericL";
            this.numericL.Size = new System.Drawing.Size(45, 20);
            this.numericL.TabIndex = 130;
            this.numericL.ValueChanged += new System.EventHandler(this.numericBorderCrop_ValueChanged);
            // 
            // label17
            // 
            this.label17.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.label17.Location = new System.Drawing.Point(1, 22);
            this.label17.Name = "label17";
            this.label17.Size = new System.Drawing.Size(9, 20);
            this.label17.TabIndex = 131;
            this.label17.Text = "L";
            this.label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // numericT
            // 
            this.numericT.Increment = new decimal(new int[] {
            2,
            0,
            0,
            0});
            this.numericT.Location = new System.Drawing.Point(74, 22);
            this.numericT.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numericT.Minimum = new decimal(new int[] {
            1000,
            0,
            0,
            -2147483648});
            this.numericT.Name = "numericT";
            this.numericT.Size = new System.Drawing.Size(45, 20);
            this.numericT.TabIndex = 132;
            this.numericT.ValueChanged += new System.EventHandler(this.numericBorderCrop_ValueChanged);
            // 
            // label18
            // 
            this.label18.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.label18.Location = new System.Drawing.Point(60, 22);
            this.label18.Name = "label18";
            this.label18.Size = new System.Drawing.Size(12, 20);
            this.label18.TabIndex = 133;
            this.label18.Text = "T";
            this.label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // numericR
            // 
            this.numericR.Increment = new decimal(new int[] {
            2,
            0,
            0,
            0});
            this.numericR.Location = new System.Drawing.Point(137, 22);
            this.numericR.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numericR.Minimum = new decimal(new int[] {
            1000,
            0,
            0,
            -2147483648});
            this.numericR.Name = "numericR";
            this.numericR.Size = new System.Drawing.Size(45, 20);
            this.numericR.TabIndex = 134;
            this.numericR.ValueChanged += new System.EventHandler(this.numericBorderCrop_ValueChanged);
            // 
            // label19
            // 
            this.label19.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.label19.Location = new System.Drawing.Point(120, 22);
            this.label19.Name = "label19";
            this.label19.Size = new System.Drawing.Size(13, 20);
            this.label19.TabIndex = 135;
            this.label19.Text = "R";
            this.label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // numericB
            // 
            this.numericB.Increment = new decimal(new int[] {
            2,
            0,
            0,
            0});
            this.numericB.Location = new System.Drawing.Point(199, 22);
            this.numericB.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numericB.Minimum = new decimal(new int[] {
            1000,
            0,
            0,
            -2147483648});
            this.numericB.Name = "numericB";
            this.numericB.Size = new System.Drawing.Size(45, 20);
            this.numericB.TabIndex = 136;
            this.numericB.ValueChanged += new System.EventHandler(this.numericBorderCrop_ValueChanged);
            // 
            // label20
            // 
            this.label20.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.label20.Location = new System.Drawing.Point(185, 22);
            this.label20.Name = "label20";
            this.label20.Size = new System.Drawing.Size(11, 20);
            this.label20.TabIndex = 137;
            this.label20.Text = "B";
            this.label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // checkBoxCrop
            // 
            this.checkBoxCrop.AutoSize = true;
            this.checkBoxCrop.Location = new System.Drawing.Point(6, 3);
            this.checkBoxCrop.Name = "checkBoxCrop";
            this.checkBoxCrop.Size = new System.Drawing.Size(104, 17);
            this.checkBoxCrop.TabIndex = 0;
            this.checkBoxCrop.Text = "Enable Cropping";
            this.checkBoxCrop.UseVisualStyleBackColor = true;
            this.checkBoxCrop.CheckedChanged += new System.EventHandler(this.checkBoxCrop_CheckedChanged);
            // 
            // FormTrimmer
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(981, 615);
            this.Controls.Add(this.panel2);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.buttonCancel);
            this.Controls.Add(this.buttonApply);
            this.Controls.Add(this.panelColors);
            this.Controls.Add(this.panelBC);
            this.Controls.Add(this.panelAudio);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.buttonPlayInOut);
            this.Controls.Add(this.textBoxDuration);
            this.Controls.Add(this.checkBoxLoop);
            this.Controls.Add(this.panelSeek);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.buttonGoPos);
            this.Controls.Add(this.textBoxPos);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.buttonGoOut);
            this.Controls.Add(this.textBoxOut);
            this.Controls.Add(this.buttonMarkOut);
            this.Controls.Add(this.label16);
            this.Controls.Add(this.buttonGoIn);
            this.Controls.Add(this.textBoxIn);
            this.Controls.Add(this.buttonMarkIn);
            this.Controls.Add(this.panelPreview);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FormTrimmer";
            this.Text = "Configure file";
            this.Load += new System.EventHandler(this.FormTrimmer_Load);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.FormTrimmer_FormClosing);
            ((System.ComponentModel.ISupportInitialize)(this.trackPos)).EndInit();
            this.panelSeek.ResumeLayout(false);
            this.panelAudio.ResumeLayout(false);
            this.panelAudio.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarRight)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarLeft)).EndInit();
            this.panelBC.ResumeLayout(false);
            this.panelBC.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarContrast)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarBright)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarGain)).EndInit();
            this.panelColors.ResumeLayout(false);
            this.panelColors.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarVLevel)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarULevel)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarYLevel)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarYGain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarUVGain)).EndInit();
            this.panel1.ResumeLayout(false);
            this.panel2.ResumeLayout(false);
            this.panel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericBL)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericBT)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericBR)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericBB)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericL)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericT)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericR)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericB)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        private System.Windows.Forms.Panel panelPreview;
        private System.Windows.Forms.Button buttonPlayPause;
        private System.Windows.Forms.TrackBar trackPos;
        private System.Windows.Forms.Button buttonMarkIn;
        private System.Windows.Forms.TextBox textBoxIn;
        private System.Windows.Forms.Button buttonGoIn;
        private System.Windows.Forms.Label label16;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Button buttonGoOut;
        private System.Windows.Forms.TextBox textBoxOut;
        private System.Windows.Forms.Button buttonMarkOut;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Button buttonGoPos;
        private System.Windows.Forms.TextBox textBoxPos;
        private System.Windows.Forms.Label labelMarks;
        private System.Windows.Forms.Panel panelSeek;
        private System.Windows.Forms.CheckBox checkBoxLoop;
        private System.Windows.Forms.Timer timerPos;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Button buttonPlayInOut;
        private System.Windows.Forms.TextBox textBoxDuration;
        private System.Windows.Forms.Panel panelAudio;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label labelLevelRight;
        private System.Windows.Forms.TrackBar trackBarRight;
        private System.Windows.Forms.Label label22;
        private System.Windows.Forms.Label labelLevelLeft;
        private System.Windows.Forms.TrackBar trackBarLeft;
        private System.Windows.Forms.Label label23;
        private System.Windows.Forms.Panel panelBC;
        private System.Windows.Forms.TrackBar trackBarBright;
        private System.Windows.Forms.TrackBar trackBarGain;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.TrackBar trackBarContrast;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Panel panelColors;
        private System.Windows.Forms.TrackBar trackBarYLevel;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.TrackBar trackBarYGain;
        private System.Windows.Forms.TrackBar trackBarUVGain;
        private System.Windows.Forms.Label label12;
        private System.Windows.Forms.Button buttonResetBC;
        private System.Windows.Forms.Button buttonResetColors;
        private System.Windows.Forms.Label label13;
        private System.Windows.Forms.TrackBar trackBarVLevel;
        private System.Windows.Forms.TrackBar trackBarULevel;
        private System.Windows.Forms.Label label14;
        private System.Windows.Forms.Button buttonApply;
        private System.Windows.Forms.Button buttonCancel;
        private System.Windows.Forms.Timer timerVU;
        private System.Windows.Forms.CheckBox checkBoxBC;
        private System.Windows.Forms.CheckBox checkBoxColor;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Label label11;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.Label label15;
        private System.Windows.Forms.ComboBox comboBoxMaintainAR;
        private System.Windows.Forms.ComboBox comboBoxAR;
        private System.Windows.Forms.ComboBox comboBoxInterlace;
        private System.Windows.Forms.Label labelAR;
        private System.Windows.Forms.Label labelInterlace;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.CheckBox checkBoxCrop;
        private System.Windows.Forms.NumericUpDown numericL;
        private System.Windows.Forms.Label label17;
        private System.Windows.Forms.NumericUpDown numericT;
        private System.Windows.Forms.Label label18;
        private System.Windows.Forms.NumericUpDown numericR;
        private System.Windows.Forms.Label label19;
        private System.Windows.Forms.NumericUpDown numericB;
        private System.Windows.Forms.Label label20;
        private System.Windows.Forms.NumericUpDown numericBL;
        private System.Windows.Forms.Label label21;
        private System.Windows.Forms.NumericUpDown numericBT;
        private System.Windows.Forms.Label label24;
        private System.Windows.Forms.NumericUpDown numericBR;
        private System.Windows.Forms.Label label25;
        private System.Windows.Forms.NumericUpDown numericBB;
        private System.Windows.Forms.Label label26;
        private System.Windows.Forms.CheckBox checkBoxBorders;
    }
}

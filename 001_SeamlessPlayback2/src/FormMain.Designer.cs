namespace SeamlessPlayback2
{
    partial class FormMain
    {
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormMain));
            this.labelPosAll = new System.Windows.Forms.Label();
            this.imageIcons = new System.Windows.Forms.ImageList(this.components);
            this.timerPos = new System.Windows.Forms.Timer(this.components);
            this.trackAll = new System.Windows.Forms.TrackBar();
            this.columnPath = new System.Windows.Forms.ColumnHeader();
            this.labelFile = new System.Windows.Forms.Label();
            this.labelPosCur = new System.Windows.Forms.Label();
            this.trackCurrent = new System.Windows.Forms.TrackBar();
            this.columnFile = new System.Windows.Forms.ColumnHeader();
            this.btResetAll = new System.Windows.Forms.Button();
            this.listFiles = new System.Windows.Forms.ListView();
            this.columnIn = new System.Windows.Forms.ColumnHeader();
            this.columnOut = new System.Windows.Forms.ColumnHeader();
            this.columnStart = new System.Windows.Forms.ColumnHeader();
            this.columnDuration = new System.Windows.Forms.ColumnHeader();
            this.columnProps = new System.Windows.Forms.ColumnHeader();
            this.columnState = new System.Windows.Forms.ColumnHeader();
            this.btStop = new System.Windows.Forms.Button();
            this.btPause = new System.Windows.Forms.Button();
            this.btPlay = new System.Windows.Forms.Button();
            this.btAdd = new System.Windows.Forms.Button();
            this.panelPreview = new System.Windows.Forms.Panel();
            this.labelFileConvert = new System.Windows.Forms.Label();
            this.pictureBoxPreview = new System.Windows.Forms.PictureBox();
            this.labelTest2 = new System.Windows.Forms.Label();
            this.labelTest = new System.Windows.Forms.Label();
            this.checkLoop = new System.Windows.Forms.CheckBox();
            this.comboOutput = new System.Windows.Forms.ComboBox();
            this.comboKeyInputBF = new System.Windows.Forms.ComboBox();
            this.comboKeyInputDL = new System.Windows.Forms.ComboBox();
            this.label21 = new System.Windows.Forms.Label();
            this.comboBoxKeyType = new System.Windows.Forms.ComboBox();
            this.label20 = new System.Windows.Forms.Label();
            this.checkOutput = new System.Windows.Forms.CheckBox();
            this.buttonCG = new System.Windows.Forms.Button();
            this.fontDialogText = new System.Windows.Forms.FontDialog();
            this.colorDialogText = new System.Windows.Forms.ColorDialog();
            this.openFileImage = new System.Windows.Forms.OpenFileDialog();
            this.colorDialogKey = new System.Windows.Forms.ColorDialog();
            this.label11 = new System.Windows.Forms.Label();
            this.comboRes = new System.Windows.Forms.ComboBox();
            this.imageList1 = new System.Windows.Forms.ImageList(this.components);
            this.label16 = new System.Windows.Forms.Label();
            this.label17 = new System.Windows.Forms.Label();
            this.btSetInOut = new System.Windows.Forms.Button();
            this.checkInOut = new System.Windows.Forms.CheckBox();
            this.buttonTest = new System.Windows.Forms.Button();
            this.buttonRemove = new System.Windows.Forms.Button();
            this.panelAudio = new System.Windows.Forms.Panel();
            this.trackBarAudio = new System.Windows.Forms.TrackBar();
            this.labelAudioVolume = new System.Windows.Forms.Label();
            this.checkBoxAudio = new System.Windows.Forms.CheckBox();
            this.checkKeepAspect = new System.Windows.Forms.CheckBox();
            this.buttonFullScreen = new System.Windows.Forms.Button();
            this.buttonExpand = new System.Windows.Forms.Button();
            this.panelList = new System.Windows.Forms.Panel();
            this.buttonTest2 = new System.Windows.Forms.Button();
            this.buttonLoad = new System.Windows.Forms.Button();
            this.buttonSave = new System.Windows.Forms.Button();
            this.panelControls = new System.Windows.Forms.Panel();
            this.comboBoxTag = new System.Windows.Forms.ComboBox();
            this.buttonAddTag = new System.Windows.Forms.Button();
            this.button1 = new System.Windows.Forms.Button();
            this.comboBoxMGSink = new System.Windows.Forms.ComboBox();
            this.buttonAddSink = new System.Windows.Forms.Button();
            this.textBoxOut = new System.Windows.Forms.TextBox();
            this.textBoxIn = new System.Windows.Forms.TextBox();
            this.buttonDown = new System.Windows.Forms.Button();
            this.buttonUp = new System.Windows.Forms.Button();
            this.checkBoxSepAV = new System.Windows.Forms.CheckBox();
            this.checkBoxNoCheck = new System.Windows.Forms.CheckBox();
            this.saveFileDialog = new System.Windows.Forms.SaveFileDialog();
            this.openFileDialog = new System.Windows.Forms.OpenFileDialog();
            this.toolTipTest = new System.Windows.Forms.ToolTip(this.components);
            this.toolTip2 = new System.Windows.Forms.ToolTip(this.components);
            this.imageListPreview = new System.Windows.Forms.ImageList(this.components);
            this.label18 = new System.Windows.Forms.Label();
            this.numericPort = new System.Windows.Forms.NumericUpDown();
            this.label13 = new System.Windows.Forms.Label();
            this.numericBitrate = new System.Windows.Forms.NumericUpDown();
            this.label15 = new System.Windows.Forms.Label();
            this.checkBoxHTTP = new System.Windows.Forms.CheckBox();
            this.buttonConvert = new System.Windows.Forms.Button();
            this.saveFileConvert = new System.Windows.Forms.SaveFileDialog();
            this.comboBoxBack = new System.Windows.Forms.ComboBox();
            this.label19 = new System.Windows.Forms.Label();
            this.pictureLogo = new System.Windows.Forms.PictureBox();
            this.panel1 = new System.Windows.Forms.Panel();
            this.labelLevelRight = new System.Windows.Forms.Label();
            this.trackBarRight = new System.Windows.Forms.TrackBar();
            this.label22 = new System.Windows.Forms.Label();
            this.labelLevelLeft = new System.Windows.Forms.Label();
            this.trackBarLeft = new System.Windows.Forms.TrackBar();
            this.label23 = new System.Windows.Forms.Label();
            this.timerVU = new System.Windows.Forms.Timer(this.components);
            this.label32 = new System.Windows.Forms.Label();
            this.comboBoxPreviewType = new System.Windows.Forms.ComboBox();
            this.labelVidQ = new System.Windows.Forms.Label();
            this.labelAudQ = new System.Windows.Forms.Label();
            this.timerStat = new System.Windows.Forms.Timer(this.components);
            this.checkPreview = new System.Windows.Forms.CheckBox();
            this.buttonSecondPreview = new System.Windows.Forms.Button();
            this.checkBoxDoubleBuffering = new System.Windows.Forms.CheckBox();
            this.buttonCaptureFrame = new System.Windows.Forms.Button();
            this.comboBoxAud = new System.Windows.Forms.ComboBox();
            this.contextMenuFile = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.trimmerColorsDialogToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.switchToFileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.removeFileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.refereshListToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.panelStreaming = new System.Windows.Forms.Panel();
            this.textBoxRTMPLink = new System.Windows.Forms.TextBox();
            this.checkBoxRTMP = new System.Windows.Forms.CheckBox();
            this.panelOutput = new System.Windows.Forms.Panel();
            this.timerStreaming = new System.Windows.Forms.Timer(this.components);
            this.panel3 = new System.Windows.Forms.Panel();
            this.label14 = new System.Windows.Forms.Label();
            this.buttonCGConfig = new System.Windows.Forms.Button();
            this.buttonCGShowPP = new System.Windows.Forms.Button();
            this.checkBoxCGDemo = new System.Windows.Forms.CheckBox();
            this.panelTemplate = new System.Windows.Forms.Panel();
            this.labelWarn = new System.Windows.Forms.Label();
            this.buttonCGLoad = new System.Windows.Forms.Button();
            this.label10 = new System.Windows.Forms.Label();
            this.numericEnterTime = new System.Windows.Forms.NumericUpDown();
            this.label9 = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.numericShowTime = new System.Windows.Forms.NumericUpDown();
            this.label7 = new System.Windows.Forms.Label();
            this.buttonCGShowBanner = new System.Windows.Forms.Button();
            this.textBoxBannerContent = new System.Windows.Forms.TextBox();
            this.label6 = new System.Windows.Forms.Label();
            this.textBoxBannerTitle = new System.Windows.Forms.TextBox();
            this.label5 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.buttonCGBrowseNews = new System.Windows.Forms.Button();
            this.checkBoxCGNews = new System.Windows.Forms.CheckBox();
            this.buttonCGBrowseStocks = new System.Windows.Forms.Button();
            this.buttonCGBrowseWeather = new System.Windows.Forms.Button();
            this.checkBoxCGStocks = new System.Windows.Forms.CheckBox();
            this.buttonCGChangeTitle = new System.Windows.Forms.Button();
            this.textBoxTitle = new System.Windows.Forms.TextBox();
            this.checkBoxCGTitle = new System.Windows.Forms.CheckBox();
            this.checkBoxCGLogo = new System.Windows.Forms.CheckBox();
            this.panel2 = new System.Windows.Forms.Panel();
            this.label1 = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.comboBoxCGDemoFile = new System.Windows.Forms.ComboBox();
            this.label2 = new System.Windows.Forms.Label();
            this.timerList = new System.Windows.Forms.Timer(this.components);
            this.labelInfo = new System.Windows.Forms.Label();
            this.checkBoxBADemo = new System.Windows.Forms.CheckBox();
            ((System.ComponentModel.ISupportInitialize)(this.trackAll)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.trackCurrent)).BeginInit();
            this.panelPreview.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBoxPreview)).BeginInit();
            this.panelAudio.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarAudio)).BeginInit();
            this.panelList.SuspendLayout();
            this.panelControls.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericPort)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericBitrate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictureLogo)).BeginInit();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarRight)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarLeft)).BeginInit();
            this.contextMenuFile.SuspendLayout();
            this.panelStreaming.SuspendLayout();
            this.panelOutput.SuspendLayout();
            this.panel3.SuspendLayout();
            this.panelTemplate.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericEnterTime)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericShowTime)).BeginInit();
            this.panel2.SuspendLayout();
            this.SuspendLayout();
            // 
            // labelPosAll
            // 
            this.labelPosAll.BackColor = System.Drawing.SystemColors.ControlText;
            this.labelPosAll.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.labelPosAll.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.labelPosAll.ForeColor = System.Drawing.Color.Lime;
            this.labelPosAll.Location = new System.Drawing.Point(862, 697);
            this.labelPosAll.Name = "labelPosAll";
            this.labelPosAll.Size = new System.Drawing.Size(141, 23);
            this.labelPosAll.TabIndex = 23;
            this.labelPosAll.Text = "00:00:00:00 / 00:00:00:00";
            this.labelPosAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.labelPosAll.Click += new System.EventHandler(this.labelPosAll_Click);
            // 
            // imageIcons
            // 
            this.imageIcons.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageIcons.ImageStream")));
            this.imageIcons.TransparentColor = System.Drawing.Color.Transparent;
            this.imageIcons.Images.SetKeyName(0, "");
            // 
            // timerPos
            // 
            this.timerPos.Interval = 40;
            this.timerPos.Tick += new System.EventHandler(this.timerPos_Tick);
            // 
            // trackAll
            // 
            this.trackAll.AutoSize = false;
            this.trackAll.LargeChange = 1;
            this.trackAll.Location = new System.Drawing.Point(532, 697);
            this.trackAll.Maximum = 1000;
            this.trackAll.Name = "trackAll";
            this.trackAll.Size = new System.Drawing.Size(325, 22);
            this.trackAll.TabIndex = 22;
            this.trackAll.TickFrequency = 10;
            this.trackAll.TickStyle = System.Windows.Forms.TickStyle.None;
            this.trackAll.MouseCaptureChanged += new System.EventHandler(this.trackAll_MouseCaptureChanged);
            this.trackAll.Scroll += new System.EventHandler(this.trackAll_Scroll);
            this.trackAll.MouseDown += new System.Windows.Forms.MouseEventHandler(this.trackAll_MouseDown);
            // 
            // columnPath
            // 
            this.columnPath.DisplayIndex = 7;
            this.columnPath.Text = "Path";
            this.columnPath.Width = 150;
            // 
            // labelFile
            // 
            this.labelFile.BackColor = System.Drawing.SystemColors.ControlText;
            this.labelFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.labelFile.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.labelFile.ForeColor = System.Drawing.Color.Lime;
            this.labelFile.Location = new System.Drawing.Point(591, 640);
            this.labelFile.Name = "labelFile";
            this.labelFile.Size = new System.Drawing.Size(412, 23);
            this.labelFile.TabIndex = 21;
            this.labelFile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // labelPosCur
            // 
            this.labelPosCur.BackColor = System.Drawing.SystemColors.ControlText;
            this.labelPosCur.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.labelPosCur.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.labelPosCur.ForeColor = System.Drawing.Color.Lime;
            this.labelPosCur.Location = new System.Drawing.Point(862, 668);
            this.labelPosCur.Name = "labelPosCur";
            this.labelPosCur.Size = new System.Drawing.Size(141, 23);
            this.labelPosCur.TabIndex = 20;
            this.labelPosCur.Text = "00:00:00:00 / 00:00:00:00";
            this.labelPosCur.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.labelPosCur.Click += new System.EventHandler(this.labelPosCur_Click);
            // 
            // trackCurrent
            // 
            this.trackCurrent.AutoSize = false;
            this.trackCurrent.LargeChange = 1;
            this.trackCurrent.Location = new System.Drawing.Point(532, 668);
            this.trackCurrent.Maximum = 1000;
            this.trackCurrent.Name = "trackCurrent";
            this.trackCurrent.Size = new System.Drawing.Size(325, 26);
            this.trackCurrent.TabIndex = 19;
            this.trackCurrent.TickFrequency = 10;
            this.trackCurrent.TickStyle = System.Windows.Forms.TickStyle.None;
            this.trackCurrent.MouseCaptureChanged += new System.EventHandler(this.trackCurrent_MouseCaptureChanged);
            this.trackCurrent.Scroll += new System.EventHandler(this.trackCurrent_Scroll);
            this.trackCurrent.MouseDown += new System.Windows.Forms.MouseEventHandler(this.trackCurrent_MouseDown);
            // 
            // columnFile
            // 
            this.columnFile.Text = "File";
            this.columnFile.Width = 31;
            // 
            // btResetAll
            // 
            this.btResetAll.BackColor = System.Drawing.SystemColors.Control;
            this.btResetAll.Location = new System.Drawing.Point(146, 0);
            this.btResetAll.Name = "btResetAll";
            this.btResetAll.Size = new System.Drawing.Size(67, 23);
            this.btResetAll.TabIndex = 18;
            this.btResetAll.Text = "Clear";
            this.btResetAll.UseVisualStyleBackColor = true;
            this.btResetAll.Click += new System.EventHandler(this.btResetAll_Click);
            // 
            // listFiles
            // 
            this.listFiles.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnFile,
            this.columnIn,
            this.columnOut,
            this.columnStart,
            this.columnDuration,
            this.columnProps,
            this.columnPath,
            this.columnState});
            this.listFiles.FullRowSelect = true;
            this.listFiles.GridLines = true;
            this.listFiles.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.listFiles.HideSelection = false;
            this.listFiles.LabelWrap = false;
            this.listFiles.Location = new System.Drawing.Point(0, 0);
            this.listFiles.MultiSelect = false;
            this.listFiles.Name = "listFiles";
            this.listFiles.Size = new System.Drawing.Size(273, 223);
            this.listFiles.SmallImageList = this.imageIcons;
            this.listFiles.TabIndex = 12;
            this.listFiles.UseCompatibleStateImageBehavior = false;
            this.listFiles.View = System.Windows.Forms.View.Details;
            this.listFiles.MouseClick += new System.Windows.Forms.MouseEventHandler(this.listFiles_MouseClick);
            this.listFiles.SelectedIndexChanged += new System.EventHandler(this.listFiles_SelectedIndexChanged);
            this.listFiles.DoubleClick += new System.EventHandler(this.listFiles_DoubleClick);
            this.listFiles.KeyDown += new System.Windows.Forms.KeyEventHandler(this.listFiles_KeyDown);
            // 
            // columnIn
            // 
            this.columnIn.DisplayIndex = 2;
            this.columnIn.Text = "In";
            // 
            // columnOut
            // 
            this.columnOut.DisplayIndex = 3;
            this.columnOut.Text = "Out";
            // 
            // columnStart
            // 
            this.columnStart.DisplayIndex = 4;
            this.columnStart.Text = "Start";
            // 
            // columnDuration
            // 
            this.columnDuration.DisplayIndex = 5;
            this.columnDuration.Text = "Duration";
            // 
            // columnProps
            // 
            this.columnProps.DisplayIndex = 6;
            this.columnProps.Text = "Media Props";
            // 
            // columnState
            // 
            this.columnState.DisplayIndex = 1;
            this.columnState.Text = "State";
            // 
            // btStop
            // 
            this.btStop.BackColor = System.Drawing.SystemColors.Control;
            this.btStop.Location = new System.Drawing.Point(449, 638);
            this.btStop.Name = "btStop";
            this.btStop.Size = new System.Drawing.Size(82, 23);
            this.btStop.TabIndex = 17;
            this.btStop.Text = "Stop";
            this.btStop.UseVisualStyleBackColor = true;
            this.btStop.Click += new System.EventHandler(this.btStop_Click);
            // 
            // btPause
            // 
            this.btPause.BackColor = System.Drawing.SystemColors.Control;
            this.btPause.Location = new System.Drawing.Point(366, 638);
            this.btPause.Name = "btPause";
            this.btPause.Size = new System.Drawing.Size(82, 23);
            this.btPause.TabIndex = 16;
            this.btPause.Text = "Pause";
            this.btPause.UseVisualStyleBackColor = true;
            this.btPause.Click += new System.EventHandler(this.btPause_Click);
            // 
            // btPlay
            // 
            this.btPlay.BackColor = System.Drawing.SystemColors.Control;
            this.btPlay.Location = new System.Drawing.Point(283, 638);
            this.btPlay.Name = "btPlay";
            this.btPlay.Size = new System.Drawing.Size(82, 23);
            this.btPlay.TabIndex = 15;
            this.btPlay.Text = "Play";
            this.btPlay.UseVisualStyleBackColor = true;
            this.btPlay.Click += new System.EventHandler(this.btPlay_Click);
            // 
            // btAdd
            // 
            this.btAdd.BackColor = System.Drawing.SystemColors.Control;
            this.btAdd.Location = new System.Drawing.Point(0, 0);
            this.btAdd.Name = "btAdd";
            this.btAdd.Size = new System.Drawing.Size(67, 23);
            this.btAdd.TabIndex = 14;
            this.btAdd.Text = "Add File";
            this.btAdd.UseVisualStyleBackColor = true;
            this.btAdd.Click += new System.EventHandler(this.btAdd_Click);
            // 
            // panelPreview
            // 
            this.panelPreview.BackColor = System.Drawing.Color.DodgerBlue;
            this.panelPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.panelPreview.Controls.Add(this.labelFileConvert);
            this.panelPreview.Controls.Add(this.pictureBoxPreview);
            this.panelPreview.Controls.Add(this.labelTest2);
            this.panelPreview.Controls.Add(this.labelTest);
            this.panelPreview.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.panelPreview.Location = new System.Drawing.Point(284, 4);
            this.panelPreview.Name = "panelPreview";
            this.panelPreview.Size = new System.Drawing.Size(718, 576);
            this.panelPreview.TabIndex = 13;
            this.panelPreview.MouseDown += new System.Windows.Forms.MouseEventHandler(this.panelPreview_MouseDown);
            // 
            // labelFileConvert
            // 
            this.labelFileConvert.BackColor = System.Drawing.Color.Red;
            this.labelFileConvert.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.labelFileConvert.ForeColor = System.Drawing.Color.White;
            this.labelFileConvert.Location = new System.Drawing.Point(18, 551);
            this.labelFileConvert.Name = "labelFileConvert";
            this.labelFileConvert.Size = new System.Drawing.Size(215, 15);
            this.labelFileConvert.TabIndex = 3;
            this.labelFileConvert.Text = "CONVERSION 0%";
            this.labelFileConvert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.labelFileConvert.Visible = false;
            // 
            // pictureBoxPreview
            // 
            this.pictureBoxPreview.Location = new System.Drawing.Point(21, 18);
            this.pictureBoxPreview.Name = "pictureBoxPreview";
            this.pictureBoxPreview.Size = new System.Drawing.Size(256, 192);
            this.pictureBoxPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.pictureBoxPreview.TabIndex = 2;
            this.pictureBoxPreview.TabStop = false;
            // 
            // labelTest2
            // 
            this.labelTest2.BackColor = System.Drawing.Color.Green;
            this.labelTest2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.labelTest2.ForeColor = System.Drawing.Color.White;
            this.labelTest2.Location = new System.Drawing.Point(253, 552);
            this.labelTest2.Name = "labelTest2";
            this.labelTest2.Size = new System.Drawing.Size(452, 15);
            this.labelTest2.TabIndex = 1;
            this.labelTest2.Text = "TEST 2 - 0000";
            this.labelTest2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.labelTest2.Visible = false;
            // 
            // labelTest
            // 
            this.labelTest.BackColor = System.Drawing.Color.Green;
            this.labelTest.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.labelTest.ForeColor = System.Drawing.Color.White;
            this.labelTest.Location = new System.Drawing.Point(556, 533);
            this.labelTest.Name = "labelTest";
            this.labelTest.Size = new System.Drawing.Size(149, 15);
            this.labelTest.TabIndex = 0;
            this.labelTest.Text = "TEST 1 - 0000";
            this.labelTest.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.labelTest.Visible = false;
            // 
            // checkLoop
            // 
            this.checkLoop.AutoSize = true;
            this.checkLoop.Checked = true;
            this.checkLoop.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkLoop.Location = new System.Drawing.Point(539, 644);
            this.checkLoop.Name = "checkLoop";
            this.checkLoop.Size = new System.Drawing.Size(50, 17);
            this.checkLoop.TabIndex = 25;
            this.checkLoop.Text = "Loop";
            this.checkLoop.UseVisualStyleBackColor = true;
            this.checkLoop.CheckedChanged += new System.EventHandler(this.checkLoop_CheckedChanged);
            // 
            // comboOutput
            // 
            this.comboOutput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboOutput.FormattingEnabled = true;
            this.comboOutput.Location = new System.Drawing.Point(6, 23);
            this.comboOutput.Name = "comboOutput";
            this.comboOutput.Size = new System.Drawing.Size(259, 21);
            this.comboOutput.TabIndex = 27;
            // 
            // comboKeyInputBF
            // 
            this.comboKeyInputBF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboKeyInputBF.FormattingEnabled = true;
            this.comboKeyInputBF.Location = new System.Drawing.Point(159, 48);
            this.comboKeyInputBF.Name = "comboKeyInputBF";
            this.comboKeyInputBF.Size = new System.Drawing.Size(106, 21);
            this.comboKeyInputBF.TabIndex = 33;
            this.comboKeyInputBF.Visible = false;
            // 
            // comboKeyInputDL
            // 
            this.comboKeyInputDL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboKeyInputDL.FormattingEnabled = true;
            this.comboKeyInputDL.Location = new System.Drawing.Point(159, 48);
            this.comboKeyInputDL.Name = "comboKeyInputDL";
            this.comboKeyInputDL.Size = new System.Drawing.Size(106, 21);
            this.comboKeyInputDL.TabIndex = 32;
            this.comboKeyInputDL.SelectedIndexChanged += new System.EventHandler(this.comboBoxKeyInput_SelectedIndexChanged);
            // 
            // label21
            // 
            this.label21.Location = new System.Drawing.Point(122, 52);
            this.label21.Name = "label21";
            this.label21.Size = new System.Drawing.Size(36, 14);
            this.label21.TabIndex = 31;
            this.label21.Text = "Input:";
            // 
            // comboBoxKeyType
            // 
            this.comboBoxKeyType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxKeyType.FormattingEnabled = true;
            this.comboBoxKeyType.Location = new System.Drawing.Point(53, 48);
            this.comboBoxKeyType.Name = "comboBoxKeyType";
            this.comboBoxKeyType.Size = new System.Drawing.Size(62, 21);
            this.comboBoxKeyType.TabIndex = 30;
            this.comboBoxKeyType.SelectedIndexChanged += new System.EventHandler(this.comboBoxKeyType_SelectedIndexChanged);
            // 
            // label20
            // 
            this.label20.AutoSize = true;
            this.label20.Location = new System.Drawing.Point(11, 52);
            this.label20.Name = "label20";
            this.label20.Size = new System.Drawing.Size(42, 13);
            this.label20.TabIndex = 29;
            this.label20.Text = "Keying:";
            // 
            // checkOutput
            // 
            this.checkOutput.AutoSize = true;
            this.checkOutput.Enabled = false;
            this.checkOutput.Location = new System.Drawing.Point(6, 4);
            this.checkOutput.Name = "checkOutput";
            this.checkOutput.Size = new System.Drawing.Size(110, 17);
            this.checkOutput.TabIndex = 28;
            this.checkOutput.Text = "Output to Device:";
            this.checkOutput.UseVisualStyleBackColor = true;
            this.checkOutput.CheckedChanged += new System.EventHandler(this.checkOutput_CheckedChanged);
            this.checkOutput.Click += new System.EventHandler(this.checkOutput_CheckedChanged);
            // 
            // buttonCG
            // 
            this.buttonCG.Enabled = false;
            this.buttonCG.Location = new System.Drawing.Point(862, 726);
            this.buttonCG.Name = "buttonCG";
            this.buttonCG.Size = new System.Drawing.Size(142, 23);
            this.buttonCG.TabIndex = 29;
            this.buttonCG.Text = "Character Generator >>";
            this.buttonCG.UseVisualStyleBackColor = true;
            this.buttonCG.Click += new System.EventHandler(this.buttonCG_Click);
            // 
            // fontDialogText
            // 
            this.fontDialogText.Font = new System.Drawing.Font("Arial", 20.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            // 
            // openFileImage
            // 
            this.openFileImage.Filter = "Image Files (*.bmp,*.jpg,*.tga,*.gif,*.png,*.tif,*.wmf,*.rtf)|*.bmp;*.jpg;*.tga;*.g" +
                "if;*.png;*.tif;*.wmf;*.rtf";
            // 
            // label11
            // 
            this.label11.Location = new System.Drawing.Point(3, 109);
            this.label11.Name = "label11";
            this.label11.Size = new System.Drawing.Size(75, 13);
            this.label11.TabIndex = 39;
            this.label11.Text = "Resolution:";
            this.label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // comboRes
            // 
            this.comboRes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboRes.FormattingEnabled = true;
            this.comboRes.Location = new System.Drawing.Point(80, 106);
            this.comboRes.Name = "comboRes";
            this.comboRes.Size = new System.Drawing.Size(150, 21);
            this.comboRes.TabIndex = 40;
            this.comboRes.SelectedIndexChanged += new System.EventHandler(this.comboRes_SelectedIndexChanged);
            // 
            // imageList1
            // 
            this.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit;
            this.imageList1.ImageSize = new System.Drawing.Size(16, 16);
            this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
            // 
            // label16
            // 
            this.label16.AutoSize = true;
            this.label16.Location = new System.Drawing.Point(4, 122);
            this.label16.Name = "label16";
            this.label16.Size = new System.Drawing.Size(21, 13);
            this.label16.TabIndex = 42;
            this.label16.Text = "IN:";
            // 
            // label17
            // 
            this.label17.AutoSize = true;
            this.label17.Location = new System.Drawing.Point(98, 122);
            this.label17.Name = "label17";
            this.label17.Size = new System.Drawing.Size(33, 13);
            this.label17.TabIndex = 44;
            this.label17.Text = "OUT:";
            // 
            // btSetInOut
            // 
            this.btSetInOut.Enabled = false;
            this.btSetInOut.Location = new System.Drawing.Point(201, 117);
            this.btSetInOut.Name = "btSetInOut";
            this.btSetInOut.Size = new System.Drawing.Size(72, 23);
            this.btSetInOut.TabIndex = 46;
            this.btSetInOut.Text = "Set In/Out";
            this.btSetInOut.UseVisualStyleBackColor = true;
            this.btSetInOut.Click += new System.EventHandler(this.btSetInOut_Click);
            // 
            // checkInOut
            // 
            this.checkInOut.AutoSize = true;
            this.checkInOut.Location = new System.Drawing.Point(26, 144);
            this.checkInOut.Name = "checkInOut";
            this.checkInOut.Size = new System.Drawing.Size(158, 17);
            this.checkInOut.TabIndex = 47;
            this.checkInOut.Text = "Aplly IN / OUT  for new files";
            this.checkInOut.UseVisualStyleBackColor = true;
            // 
            // buttonTest
            // 
            this.buttonTest.Location = new System.Drawing.Point(713, 331);
            this.buttonTest.Name = "buttonTest";
            this.buttonTest.Size = new System.Drawing.Size(94, 23);
            this.buttonTest.TabIndex = 49;
            this.buttonTest.Text = "Stress Test 1";
            this.buttonTest.UseVisualStyleBackColor = true;
            this.buttonTest.Click += new System.EventHandler(this.buttonTest_Click);
            // 
            // buttonRemove
            // 
            this.buttonRemove.Location = new System.Drawing.Point(73, 0);
            this.buttonRemove.Name = "buttonRemove";
            this.buttonRemove.Size = new System.Drawing.Size(67, 23);
            this.buttonRemove.TabIndex = 79;
            this.buttonRemove.Text = "Remove";
            this.buttonRemove.UseVisualStyleBackColor = true;
            this.buttonRemove.Click += new System.EventHandler(this.buttonRemove_Click);
            // 
            // panelAudio
            // 
            this.panelAudio.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.panelAudio.Controls.Add(this.trackBarAudio);
            this.panelAudio.Controls.Add(this.labelAudioVolume);
            this.panelAudio.Controls.Add(this.checkBoxAudio);
            this.panelAudio.Location = new System.Drawing.Point(284, 726);
            this.panelAudio.Name = "panelAudio";
            this.panelAudio.Size = new System.Drawing.Size(247, 23);
            this.panelAudio.TabIndex = 90;
            // 
            // trackBarAudio
            // 
            this.trackBarAudio.AutoSize = false;
            this.trackBarAudio.Location = new System.Drawing.Point(96, 4);
            this.trackBarAudio.Maximum = 100;
            this.trackBarAudio.Name = "trackBarAudio";
            this.trackBarAudio.Size = new System.Drawing.Size(111, 20);
            this.trackBarAudio.TabIndex = 87;
            this.trackBarAudio.TickStyle = System.Windows.Forms.TickStyle.None;
            this.trackBarAudio.Value = 100;
            this.trackBarAudio.MouseCaptureChanged += new System.EventHandler(this.trackBarAudio_MouseCaptureChanged);
            this.trackBarAudio.Scroll += new System.EventHandler(this.trackBarAudio_Scroll);
            this.trackBarAudio.MouseDown += new System.Windows.Forms.MouseEventHandler(this.trackBarAudio_MouseDown);
            // 
            // labelAudioVolume
            // 
            this.labelAudioVolume.AutoSize = true;
            this.labelAudioVolume.Location = new System.Drawing.Point(207, 5);
            this.labelAudioVolume.Name = "labelAudioVolume";
            this.labelAudioVolume.Size = new System.Drawing.Size(33, 13);
            this.labelAudioVolume.TabIndex = 88;
            this.labelAudioVolume.Text = "100%";
            // 
            // checkBoxAudio
            // 
            this.checkBoxAudio.AutoSize = true;
            this.checkBoxAudio.Checked = true;
            this.checkBoxAudio.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkBoxAudio.Location = new System.Drawing.Point(6, 4);
            this.checkBoxAudio.Name = "checkBoxAudio";
            this.checkBoxAudio.Size = new System.Drawing.Size(94, 17);
            this.checkBoxAudio.TabIndex = 83;
            this.checkBoxAudio.Text = "Audio Preview";
            this.checkBoxAudio.UseVisualStyleBackColor = true;
            this.checkBoxAudio.Click += new System.EventHandler(this.checkBoxAudio_CheckedChanged);
            // 
            // checkKeepAspect
            // 
            this.checkKeepAspect.AutoSize = true;
            this.checkKeepAspect.Location = new System.Drawing.Point(540, 731);
            this.checkKeepAspect.Name = "checkKeepAspect";
            this.checkKeepAspect.Size = new System.Drawing.Size(69, 17);
            this.checkKeepAspect.TabIndex = 93;
            this.checkKeepAspect.Text = "Keep AR";
            this.checkKeepAspect.UseVisualStyleBackColor = true;
            this.checkKeepAspect.Click += new System.EventHandler(this.checkKeepAspect_CheckedChanged);
            // 
            // buttonFullScreen
            // 
            this.buttonFullScreen.Location = new System.Drawing.Point(763, 726);
            this.buttonFullScreen.Name = "buttonFullScreen";
            this.buttonFullScreen.Size = new System.Drawing.Size(93, 23);
            this.buttonFullScreen.TabIndex = 92;
            this.buttonFullScreen.Text = "Full Screen";
            this.buttonFullScreen.UseVisualStyleBackColor = true;
            this.buttonFullScreen.Click += new System.EventHandler(this.buttonFullScreen_Click);
            // 
            // buttonExpand
            // 
            this.buttonExpand.Location = new System.Drawing.Point(146, 87);
            this.buttonExpand.Name = "buttonExpand";
            this.buttonExpand.Size = new System.Drawing.Size(126, 23);
            this.buttonExpand.TabIndex = 94;
            this.buttonExpand.Text = "Playlist >>";
            this.buttonExpand.UseVisualStyleBackColor = true;
            this.buttonExpand.Click += new System.EventHandler(this.buttonExpand_Click);
            // 
            // panelList
            // 
            this.panelList.Controls.Add(this.buttonTest2);
            this.panelList.Controls.Add(this.buttonLoad);
            this.panelList.Controls.Add(this.buttonSave);
            this.panelList.Controls.Add(this.panelControls);
            this.panelList.Controls.Add(this.listFiles);
            this.panelList.Controls.Add(this.buttonTest);
            this.panelList.Controls.Add(this.checkBoxSepAV);
            this.panelList.Controls.Add(this.checkBoxNoCheck);
            this.panelList.Location = new System.Drawing.Point(6, 181);
            this.panelList.Name = "panelList";
            this.panelList.Size = new System.Drawing.Size(275, 397);
            this.panelList.TabIndex = 95;
            // 
            // buttonTest2
            // 
            this.buttonTest2.Location = new System.Drawing.Point(713, 359);
            this.buttonTest2.Name = "buttonTest2";
            this.buttonTest2.Size = new System.Drawing.Size(94, 23);
            this.buttonTest2.TabIndex = 98;
            this.buttonTest2.Text = "Stress Test 2";
            this.buttonTest2.UseVisualStyleBackColor = true;
            this.buttonTest2.Click += new System.EventHandler(this.buttonTest2_Click);
            // 
            // buttonLoad
            // 
            this.buttonLoad.Location = new System.Drawing.Point(713, 275);
            this.buttonLoad.Name = "buttonLoad";
            this.buttonLoad.Size = new System.Drawing.Size(94, 23);
            this.buttonLoad.TabIndex = 97;
            this.buttonLoad.Text = "Load Playlist";
            this.buttonLoad.UseVisualStyleBackColor = true;
            this.buttonLoad.Click += new System.EventHandler(this.buttonLoad_Click);
            // 
            // buttonSave
            // 
            this.buttonSave.Location = new System.Drawing.Point(713, 303);
            this.buttonSave.Name = "buttonSave";
            this.buttonSave.Size = new System.Drawing.Size(94, 23);
            this.buttonSave.TabIndex = 96;
            this.buttonSave.Text = "Save Playlist";
            this.buttonSave.UseVisualStyleBackColor = true;
            this.buttonSave.Click += new System.EventHandler(this.buttonSave_Click);
            // 
            // panelControls
            // 
            this.panelControls.BackColor = System.Drawing.Color.Transparent;
            this.panelControls.Controls.Add(this.comboBoxTag);
            this.panelControls.Controls.Add(this.buttonAddTag);
            this.panelControls.Controls.Add(this.button1);
            this.panelControls.Controls.Add(this.comboBoxMGSink);
            this.panelControls.Controls.Add(this.buttonAddSink);
            this.panelControls.Controls.Add(this.textBoxOut);
            this.panelControls.Controls.Add(this.textBoxIn);
            this.panelControls.Controls.Add(this.btAdd);
            this.panelControls.Controls.Add(this.buttonDown);
            this.panelControls.Controls.Add(this.btResetAll);
            this.panelControls.Controls.Add(this.buttonExpand);
            this.panelControls.Controls.Add(this.checkInOut);
            this.panelControls.Controls.Add(this.btSetInOut);
            this.panelControls.Controls.Add(this.buttonRemove);
            this.panelControls.Controls.Add(this.label16);
            this.panelControls.Controls.Add(this.buttonUp);
            this.panelControls.Controls.Add(this.label17);
            this.panelControls.Location = new System.Drawing.Point(0, 229);
            this.panelControls.Name = "panelControls";
            this.panelControls.Size = new System.Drawing.Size(274, 168);
            this.panelControls.TabIndex = 95;
            // 
            // comboBoxTag
            // 
            this.comboBoxTag.FormattingEnabled = true;
            this.comboBoxTag.Location = new System.Drawing.Point(74, 59);
            this.comboBoxTag.Name = "comboBoxTag";
            this.comboBoxTag.Size = new System.Drawing.Size(197, 21);
            this.comboBoxTag.TabIndex = 102;
            // 
            // buttonAddTag
            // 
            this.buttonAddTag.Location = new System.Drawing.Point(0, 58);
            this.buttonAddTag.Name = "buttonAddTag";
            this.buttonAddTag.Size = new System.Drawing.Size(67, 23);
            this.buttonAddTag.TabIndex = 101;
            this.buttonAddTag.Text = "Add tag";
            this.buttonAddTag.UseVisualStyleBackColor = true;
            this.buttonAddTag.Click += new System.EventHandler(this.buttonAddTag_Click);
            // 
            // button1
            // 
            this.button1.Location = new System.Drawing.Point(0, 87);
            this.button1.Name = "button1";
            this.button1.Size = new System.Drawing.Size(140, 23);
            this.button1.TabIndex = 100;
            this.button1.Text = "Broadcast automation";
            this.button1.UseVisualStyleBackColor = true;
            this.button1.Click += new System.EventHandler(this.button1_Click);
            // 
            // comboBoxMGSink
            // 
            this.comboBoxMGSink.FormattingEnabled = true;
            this.comboBoxMGSink.Location = new System.Drawing.Point(74, 29);
            this.comboBoxMGSink.Name = "comboBoxMGSink";
            this.comboBoxMGSink.Size = new System.Drawing.Size(198, 21);
            this.comboBoxMGSink.TabIndex = 99;
            // 
            // buttonAddSink
            // 
            this.buttonAddSink.BackColor = System.Drawing.SystemColors.Control;
            this.buttonAddSink.Location = new System.Drawing.Point(0, 28);
            this.buttonAddSink.Name = "buttonAddSink";
            this.buttonAddSink.Size = new System.Drawing.Size(67, 23);
            this.buttonAddSink.TabIndex = 97;
            this.buttonAddSink.Text = "Add URL";
            this.buttonAddSink.UseVisualStyleBackColor = true;
            this.buttonAddSink.Click += new System.EventHandler(this.buttonAddSink_Click);
            // 
            // textBoxOut
            // 
            this.textBoxOut.Location = new System.Drawing.Point(130, 119);
            this.textBoxOut.Name = "textBoxOut";
            this.textBoxOut.Size = new System.Drawing.Size(64, 20);
            this.textBoxOut.TabIndex = 96;
            this.textBoxOut.Text = "10:00:00:00";
            this.textBoxOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // textBoxIn
            // 
            this.textBoxIn.Location = new System.Drawing.Point(26, 119);
            this.textBoxIn.Name = "textBoxIn";
            this.textBoxIn.Size = new System.Drawing.Size(64, 20);
            this.textBoxIn.TabIndex = 95;
            this.textBoxIn.Text = "00:00:00:00";
            this.textBoxIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // buttonDown
            // 
            this.buttonDown.Image = global::SeamlessPlayback2.Properties.Resources.icon_dow;
            this.buttonDown.Location = new System.Drawing.Point(248, 0);
            this.buttonDown.Name = "buttonDown";
            this.buttonDown.Size = new System.Drawing.Size(25, 23);
            this.buttonDown.TabIndex = 78;
            this.buttonDown.UseVisualStyleBackColor = true;
            this.buttonDown.Click += new System.EventHandler(this.buttonDown_Click);
            // 
            // buttonUp
            // 
            this.buttonUp.Image = global::SeamlessPlayback2.Properties.Resources.icon_up;
            this.buttonUp.Location = new System.Drawing.Point(219, 0);
            this.buttonUp.Name = "buttonUp";
            this.buttonUp.Size = new System.Drawing.Size(25, 23);
            this.buttonUp.TabIndex = 77;
            this.buttonUp.UseVisualStyleBackColor = true;
            this.buttonUp.Click += new System.EventHandler(this.buttonUp_Click);
            // 
            // checkBoxSepAV
            // 
            this.checkBoxSepAV.AutoSize = true;
            this.checkBoxSepAV.Location = new System.Drawing.Point(16, 299);
            this.checkBoxSepAV.Name = "checkBoxSepAV";
            this.checkBoxSepAV.Size = new System.Drawing.Size(152, 17);
            this.checkBoxSepAV.TabIndex = 100;
            this.checkBoxSepAV.Text = "Separate Audio/Video files";
            this.checkBoxSepAV.UseVisualStyleBackColor = true;
            // 
            // checkBoxNoCheck
            // 
            this.checkBoxNoCheck.AutoSize = true;
            this.checkBoxNoCheck.Location = new System.Drawing.Point(16, 275);
            this.checkBoxNoCheck.Name = "checkBoxNoCheck";
            this.checkBoxNoCheck.Size = new System.Drawing.Size(131, 17);
            this.checkBoxNoCheck.TabIndex = 99;
            this.checkBoxNoCheck.Text = "Not check file at open";
            this.checkBoxNoCheck.UseVisualStyleBackColor = true;
            this.checkBoxNoCheck.CheckedChanged += new System.EventHandler(this.checkBoxNoCheck_CheckedChanged);
            // 
            // saveFileDialog
            // 
            this.saveFileDialog.DefaultExt = "mlp";
            this.saveFileDialog.FileName = "playlist.mlp";
            this.saveFileDialog.Filter = "MediaLooks MG Playout Files (*.mlp) | *.mlp";
            // 
            // openFileDialog
            // 
            this.openFileDialog.DefaultExt = "mlp";
            this.openFileDialog.Filter = "MediaLooks MG Playout Files (*.mlp) | *.mlp";
            // 
            // toolTipTest
            // 
            this.toolTipTest.IsBalloon = true;
            this.toolTipTest.ToolTipTitle = "Randon switch between file with 100 msec interval";
            // 
            // toolTip2
            // 
            this.toolTip2.ToolTipTitle = "Random set postion in whole playlist with 100 msec interval";
            // 
            // imageListPreview
            // 
            this.imageListPreview.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
            this.imageListPreview.ImageSize = new System.Drawing.Size(256, 192);
            this.imageListPreview.TransparentColor = System.Drawing.Color.Transparent;
            // 
            // label18
            // 
            this.label18.Location = new System.Drawing.Point(62, 3);
            this.label18.Name = "label18";
            this.label18.Size = new System.Drawing.Size(29, 20);
            this.label18.TabIndex = 41;
            this.label18.Text = "Port:";
            this.label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // numericPort
            // 
            this.numericPort.Cursor = System.Windows.Forms.Cursors.Default;
            this.numericPort.Location = new System.Drawing.Point(92, 4);
            this.numericPort.Maximum = new decimal(new int[] {
            65535,
            0,
            0,
            0});
            this.numericPort.Name = "numericPort";
            this.numericPort.Size = new System.Drawing.Size(46, 20);
            this.numericPort.TabIndex = 40;
            this.numericPort.Value = new decimal(new int[] {
            8080,
            0,
            0,
            0});
            // 
            // label13
            // 
            this.label13.Location = new System.Drawing.Point(143, 4);
            this.label13.Name = "label13";
            this.label13.Size = new System.Drawing.Size(40, 20);
            this.label13.TabIndex = 38;
            this.label13.Text = "Bitrate:";
            this.label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // numericBitrate
            // 
            this.numericBitrate.Cursor = System.Windows.Forms.Cursors.Default;
            this.numericBitrate.Increment = new decimal(new int[] {
            100,
            0,
            0,
            0});
            this.numericBitrate.Location = new System.Drawing.Point(183, 5);
            this.numericBitrate.Maximum = new decimal(new int[] {
            10000,
            0,
            0,
            0});
            this.numericBitrate.Name = "numericBitrate";
            this.numericBitrate.Size = new System.Drawing.Size(56, 20);
            this.numericBitrate.TabIndex = 37;
            this.numericBitrate.Value = new decimal(new int[] {
            2048,
            0,
            0,
            0});
            // 
            // label15
            // 
            this.label15.Location = new System.Drawing.Point(243, 5);
            this.label15.Name = "label15";
            this.label15.Size = new System.Drawing.Size(32, 20);
            this.label15.TabIndex = 36;
            this.label15.Text = "Kbps";
            this.label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // checkBoxHTTP
            // 
            this.checkBoxHTTP.AutoSize = true;
            this.checkBoxHTTP.Location = new System.Drawing.Point(7, 6);
            this.checkBoxHTTP.Name = "checkBoxHTTP";
            this.checkBoxHTTP.Size = new System.Drawing.Size(55, 17);
            this.checkBoxHTTP.TabIndex = 28;
            this.checkBoxHTTP.Text = "HTTP";
            this.checkBoxHTTP.UseVisualStyleBackColor = true;
            this.checkBoxHTTP.Click += new System.EventHandler(this.checkBoxNetwork_CheckedChanged);
            // 
            // buttonConvert
            // 
            this.buttonConvert.Enabled = false;
            this.buttonConvert.Location = new System.Drawing.Point(5, 726);
            this.buttonConvert.Name = "buttonConvert";
            this.buttonConvert.Size = new System.Drawing.Size(153, 23);
            this.buttonConvert.TabIndex = 96;
            this.buttonConvert.Text = "Convert to WMV or AVI File";
            this.buttonConvert.UseVisualStyleBackColor = true;
            this.buttonConvert.Click += new System.EventHandler(this.buttonConvert_Click);
            // 
            // saveFileConvert
            // 
            this.saveFileConvert.DefaultExt = "wmv";
            this.saveFileConvert.Filter = "Windows Media Files (*.wmv,*.asf)|*.wmv;*.asf|AVI Files (*.avi)|*.avi";
            // 
            // comboBoxBack
            // 
            this.comboBoxBack.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxBack.FormattingEnabled = true;
            this.comboBoxBack.Location = new System.Drawing.Point(80, 130);
            this.comboBoxBack.Name = "comboBoxBack";
            this.comboBoxBack.Size = new System.Drawing.Size(199, 21);
            this.comboBoxBack.TabIndex = 98;
            this.comboBoxBack.SelectedIndexChanged += new System.EventHandler(this.comboBoxBack_SelectedIndexChanged);
            // 
            // label19
            // 
            this.label19.Location = new System.Drawing.Point(3, 133);
            this.label19.Name = "label19";
            this.label19.Size = new System.Drawing.Size(75, 13);
            this.label19.TabIndex = 97;
            this.label19.Text = "Background:";
            this.label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // pictureLogo
            // 
            this.pictureLogo.Cursor = System.Windows.Forms.Cursors.Hand;
            this.pictureLogo.Image = ((System.Drawing.Image)(resources.GetObject("pictureLogo.Image")));
            this.pictureLogo.InitialImage = ((System.Drawing.Image)(resources.GetObject("pictureLogo.InitialImage")));
            this.pictureLogo.Location = new System.Drawing.Point(51, 5);
            this.pictureLogo.Name = "pictureLogo";
            this.pictureLogo.Size = new System.Drawing.Size(193, 50);
            this.pictureLogo.TabIndex = 24;
            this.pictureLogo.TabStop = false;
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.panel1.Controls.Add(this.labelLevelRight);
            this.panel1.Controls.Add(this.trackBarRight);
            this.panel1.Controls.Add(this.label22);
            this.panel1.Controls.Add(this.labelLevelLeft);
            this.panel1.Controls.Add(this.trackBarLeft);
            this.panel1.Controls.Add(this.label23);
            this.panel1.Location = new System.Drawing.Point(283, 664);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(248, 55);
            this.panel1.TabIndex = 100;
            // 
            // labelLevelRight
            // 
            this.labelLevelRight.BackColor = System.Drawing.Color.Lime;
            this.labelLevelRight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.labelLevelRight.Location = new System.Drawing.Point(38, 31);
            this.labelLevelRight.Name = "labelLevelRight";
            this.labelLevelRight.Size = new System.Drawing.Size(200, 6);
            this.labelLevelRight.TabIndex = 101;
            // 
            // trackBarRight
            // 
            this.trackBarRight.AutoSize = false;
            this.trackBarRight.Location = new System.Drawing.Point(34, 28);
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
            this.label22.Location = new System.Drawing.Point(3, 31);
            this.label22.Name = "label22";
            this.label22.Size = new System.Drawing.Size(35, 13);
            this.label22.TabIndex = 99;
            this.label22.Text = "Right:";
            // 
            // labelLevelLeft
            // 
            this.labelLevelLeft.BackColor = System.Drawing.Color.Lime;
            this.labelLevelLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.labelLevelLeft.Location = new System.Drawing.Point(38, 9);
            this.labelLevelLeft.Name = "labelLevelLeft";
            this.labelLevelLeft.Size = new System.Drawing.Size(200, 6);
            this.labelLevelLeft.TabIndex = 57;
            // 
            // trackBarLeft
            // 
            this.trackBarLeft.AutoSize = false;
            this.trackBarLeft.Location = new System.Drawing.Point(34, 6);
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
            this.label23.Location = new System.Drawing.Point(10, 9);
            this.label23.Name = "label23";
            this.label23.Size = new System.Drawing.Size(28, 13);
            this.label23.TabIndex = 97;
            this.label23.Text = "Left:";
            // 
            // timerVU
            // 
            this.timerVU.Tick += new System.EventHandler(this.timerVU_Tick);
            // 
            // label32
            // 
            this.label32.AutoSize = true;
            this.label32.Location = new System.Drawing.Point(287, 588);
            this.label32.Name = "label32";
            this.label32.Size = new System.Drawing.Size(75, 13);
            this.label32.TabIndex = 104;
            this.label32.Text = "Preview Type:";
            // 
            // comboBoxPreviewType
            // 
            this.comboBoxPreviewType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxPreviewType.FormattingEnabled = true;
            this.comboBoxPreviewType.Location = new System.Drawing.Point(366, 585);
            this.comboBoxPreviewType.Name = "comboBoxPreviewType";
            this.comboBoxPreviewType.Size = new System.Drawing.Size(163, 21);
            this.comboBoxPreviewType.TabIndex = 33;
            this.comboBoxPreviewType.SelectedIndexChanged += new System.EventHandler(this.comboBoxPreviewType_SelectedIndexChanged);
            // 
            // labelVidQ
            // 
            this.labelVidQ.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.labelVidQ.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.labelVidQ.Location = new System.Drawing.Point(538, 584);
            this.labelVidQ.Name = "labelVidQ";
            this.labelVidQ.Size = new System.Drawing.Size(464, 21);
            this.labelVidQ.TabIndex = 107;
            this.labelVidQ.Text = "Video:";
            this.labelVidQ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // labelAudQ
            // 
            this.labelAudQ.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.labelAudQ.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.labelAudQ.Location = new System.Drawing.Point(538, 612);
            this.labelAudQ.Name = "labelAudQ";
            this.labelAudQ.Size = new System.Drawing.Size(464, 21);
            this.labelAudQ.TabIndex = 108;
            this.labelAudQ.Text = "Audio:";
            this.labelAudQ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // timerStat
            // 
            this.timerStat.Interval = 1000;
            this.timerStat.Tick += new System.EventHandler(this.timerStat_Tick);
            // 
            // checkPreview
            // 
            this.checkPreview.AutoSize = true;
            this.checkPreview.Checked = true;
            this.checkPreview.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkPreview.Location = new System.Drawing.Point(611, 731);
            this.checkPreview.Name = "checkPreview";
            this.checkPreview.Size = new System.Drawing.Size(94, 17);
            this.checkPreview.TabIndex = 109;
            this.checkPreview.Text = "Video Preview";
            this.checkPreview.UseVisualStyleBackColor = true;
            this.checkPreview.Click += new System.EventHandler(this.checkPreview_CheckedChanged);
            this.checkPreview.CheckedChanged += new System.EventHandler(this.checkPreview_CheckedChanged);
            // 
            // buttonSecondPreview
            // 
            this.buttonSecondPreview.Location = new System.Drawing.Point(366, 611);
            this.buttonSecondPreview.Name = "buttonSecondPreview";
            this.buttonSecondPreview.Size = new System.Drawing.Size(164, 23);
            this.buttonSecondPreview.TabIndex = 110;
            this.buttonSecondPreview.Text = "Secondary Preview";
            this.buttonSecondPreview.UseVisualStyleBackColor = true;
            this.buttonSecondPreview.Click += new System.EventHandler(this.buttonSecondPreview_Click);
            // 
            // checkBoxDoubleBuffering
            // 
            this.checkBoxDoubleBuffering.AutoSize = true;
            this.checkBoxDoubleBuffering.Checked = true;
            this.checkBoxDoubleBuffering.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkBoxDoubleBuffering.Location = new System.Drawing.Point(208, 158);
            this.checkBoxDoubleBuffering.Name = "checkBoxDoubleBuffering";
            this.checkBoxDoubleBuffering.Size = new System.Drawing.Size(73, 17);
            this.checkBoxDoubleBuffering.TabIndex = 111;
            this.checkBoxDoubleBuffering.Text = "Dbl Buffer";
            this.checkBoxDoubleBuffering.UseVisualStyleBackColor = true;
            this.checkBoxDoubleBuffering.CheckedChanged += new System.EventHandler(this.checkBoxDoubleBuffering_CheckedChanged);
            // 
            // buttonCaptureFrame
            // 
            this.buttonCaptureFrame.Location = new System.Drawing.Point(164, 726);
            this.buttonCaptureFrame.Name = "buttonCaptureFrame";
            this.buttonCaptureFrame.Size = new System.Drawing.Size(107, 23);
            this.buttonCaptureFrame.TabIndex = 112;
            this.buttonCaptureFrame.Text = "Capture Frame";
            this.buttonCaptureFrame.UseVisualStyleBackColor = true;
            this.buttonCaptureFrame.Click += new System.EventHandler(this.buttonCaptureFrame_Click);
            // 
            // comboBoxAud
            // 
            this.comboBoxAud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxAud.FormattingEnabled = true;
            this.comboBoxAud.Location = new System.Drawing.Point(233, 106);
            this.comboBoxAud.Name = "comboBoxAud";
            this.comboBoxAud.Size = new System.Drawing.Size(46, 21);
            this.comboBoxAud.TabIndex = 113;
            this.comboBoxAud.SelectedIndexChanged += new System.EventHandler(this.comboBoxAud_SelectedIndexChanged);
            // 
            // contextMenuFile
            // 
            this.contextMenuFile.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.trimmerColorsDialogToolStripMenuItem,
            this.switchToFileToolStripMenuItem,
            this.removeFileToolStripMenuItem,
            this.refereshListToolStripMenuItem});
            this.contextMenuFile.Name = "contextMenuFile";
            this.contextMenuFile.Size = new System.Drawing.Size(208, 92);
            // 
            // trimmerColorsDialogToolStripMenuItem
            // 
            this.trimmerColorsDialogToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
            this.trimmerColorsDialogToolStripMenuItem.Name = "trimmerColorsDialogToolStripMenuItem";
            this.trimmerColorsDialogToolStripMenuItem.Size = new System.Drawing.Size(207, 22);
            this.trimmerColorsDialogToolStripMenuItem.Text = "&Trimmer && Colors Dialog";
            this.trimmerColorsDialogToolStripMenuItem.Click += new System.EventHandler(this.trimmerColorsDialogToolStripMenuItem_Click);
            // 
            // switchToFileToolStripMenuItem
            // 
            this.switchToFileToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
            this.switchToFileToolStripMenuItem.DoubleClickEnabled = true;
            this.switchToFileToolStripMenuItem.Font = new System.Drawing.Font("Tahoma", 8.25F);
            this.switchToFileToolStripMenuItem.Name = "switchToFileToolStripMenuItem";
            this.switchToFileToolStripMenuItem.Size = new System.Drawing.Size(207, 22);
            this.switchToFileToolStripMenuItem.Text = "&Switch to file";
            this.switchToFileToolStripMenuItem.Click += new System.EventHandler(this.switchToFileToolStripMenuItem_Click);
            // 
            // removeFileToolStripMenuItem
            // 
            this.removeFileToolStripMenuItem.Name = "removeFileToolStripMenuItem";
            this.removeFileToolStripMenuItem.Size = new System.Drawing.Size(207, 22);
            this.removeFileToolStripMenuItem.Text = "Remove File";
            this.removeFileToolStripMenuItem.Click += new System.EventHandler(this.buttonRemove_Click);
            // 
            // refereshListToolStripMenuItem
            // 
            this.refereshListToolStripMenuItem.Name = "refereshListToolStripMenuItem";
            this.refereshListToolStripMenuItem.Size = new System.Drawing.Size(207, 22);
            this.refereshListToolStripMenuItem.Text = "Referesh List";
            this.refereshListToolStripMenuItem.Click += new System.EventHandler(this.refereshListToolStripMenuItem_Click);
            // 
            // panelStreaming
            // 
            this.panelStreaming.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.panelStreaming.Controls.Add(this.textBoxRTMPLink);
            this.panelStreaming.Controls.Add(this.checkBoxRTMP);
            this.panelStreaming.Controls.Add(this.label18);
            this.panelStreaming.Controls.Add(this.checkBoxHTTP);
            this.panelStreaming.Controls.Add(this.numericPort);
            this.panelStreaming.Controls.Add(this.label13);
            this.panelStreaming.Controls.Add(this.label15);
            this.panelStreaming.Controls.Add(this.numericBitrate);
            this.panelStreaming.Location = new System.Drawing.Point(5, 582);
            this.panelStreaming.Name = "panelStreaming";
            this.panelStreaming.Size = new System.Drawing.Size(275, 55);
            this.panelStreaming.TabIndex = 102;
            // 
            // textBoxRTMPLink
            // 
            this.textBoxRTMPLink.Location = new System.Drawing.Point(65, 27);
            this.textBoxRTMPLink.Name = "textBoxRTMPLink";
            this.textBoxRTMPLink.Size = new System.Drawing.Size(201, 20);
            this.textBoxRTMPLink.TabIndex = 43;
            this.textBoxRTMPLink.Text = "rtmp://<user>:<password>@stream.example/live/ml-test";
            // 
            // checkBoxRTMP
            // 
            this.checkBoxRTMP.AutoSize = true;
            this.checkBoxRTMP.Location = new System.Drawing.Point(7, 30);
            this.checkBoxRTMP.Name = "checkBoxRTMP";
            this.checkBoxRTMP.Size = new System.Drawing.Size(57, 17);
            this.checkBoxRTMP.TabIndex = 42;
            this.checkBoxRTMP.Text = "RTMP";
            this.checkBoxRTMP.UseVisualStyleBackColor = true;
            this.checkBoxRTMP.Click += new System.EventHandler(this.checkBoxRTMP_CheckedChanged);
            // 
            // panelOutput
            // 
            this.panelOutput.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.panelOutput.Controls.Add(this.comboKeyInputDL);
            this.panelOutput.Controls.Add(this.comboKeyInputBF);
            this.panelOutput.Controls.Add(this.checkOutput);
            this.panelOutput.Controls.Add(this.comboOutput);
            this.panelOutput.Controls.Add(this.label21);
            this.panelOutput.Controls.Add(this.label20);
            this.panelOutput.Controls.Add(this.comboBoxKeyType);
            this.panelOutput.Location = new System.Drawing.Point(5, 644);
            this.panelOutput.Name = "panelOutput";
            this.panelOutput.Size = new System.Drawing.Size(275, 76);
            this.panelOutput.TabIndex = 128;
            // 
            // timerStreaming
            // 
            this.timerStreaming.Tick += new System.EventHandler(this.timerStreaming_Tick_1);
            // 
            // panel3
            // 
            this.panel3.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.panel3.Controls.Add(this.label14);
            this.panel3.Location = new System.Drawing.Point(1008, 512);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(265, 39);
            this.panel3.TabIndex = 137;
            // 
            // label14
            // 
            this.label14.AutoSize = true;
            this.label14.Location = new System.Drawing.Point(5, 5);
            this.label14.Name = "label14";
            this.label14.Size = new System.Drawing.Size(106, 26);
            this.label14.TabIndex = 4;
            this.label14.Text = "Manul CG Controlling\r\n(advanced)";
            // 
            // buttonCGConfig
            // 
            this.buttonCGConfig.Location = new System.Drawing.Point(1008, 557);
            this.buttonCGConfig.Name = "buttonCGConfig";
            this.buttonCGConfig.Size = new System.Drawing.Size(129, 23);
            this.buttonCGConfig.TabIndex = 136;
            this.buttonCGConfig.Text = "Show CG Config Panel";
            this.buttonCGConfig.UseVisualStyleBackColor = true;
            this.buttonCGConfig.Click += new System.EventHandler(this.buttonCGConfig_Click);
            // 
            // buttonCGShowPP
            // 
            this.buttonCGShowPP.Location = new System.Drawing.Point(1144, 557);
            this.buttonCGShowPP.Name = "buttonCGShowPP";
            this.buttonCGShowPP.Size = new System.Drawing.Size(129, 23);
            this.buttonCGShowPP.TabIndex = 135;
            this.buttonCGShowPP.Text = "Show CG Property Page";
            this.buttonCGShowPP.UseVisualStyleBackColor = true;
            this.buttonCGShowPP.Click += new System.EventHandler(this.buttonCGShowPP_Click);
            // 
            // checkBoxCGDemo
            // 
            this.checkBoxCGDemo.AutoSize = true;
            this.checkBoxCGDemo.Location = new System.Drawing.Point(1009, 4);
            this.checkBoxCGDemo.Name = "checkBoxCGDemo";
            this.checkBoxCGDemo.Size = new System.Drawing.Size(119, 17);
            this.checkBoxCGDemo.TabIndex = 134;
            this.checkBoxCGDemo.Text = "Enable Demo mode";
            this.checkBoxCGDemo.UseVisualStyleBackColor = true;
            this.checkBoxCGDemo.CheckedChanged += new System.EventHandler(this.checkBoxCGDemo_CheckedChanged);
            // 
            // panelTemplate
            // 
            this.panelTemplate.BackColor = System.Drawing.Color.WhiteSmoke;
            this.panelTemplate.Controls.Add(this.labelWarn);
            this.panelTemplate.Controls.Add(this.buttonCGLoad);
            this.panelTemplate.Controls.Add(this.label10);
            this.panelTemplate.Controls.Add(this.numericEnterTime);
            this.panelTemplate.Controls.Add(this.label9);
            this.panelTemplate.Controls.Add(this.label8);
            this.panelTemplate.Controls.Add(this.numericShowTime);
            this.panelTemplate.Controls.Add(this.label7);
            this.panelTemplate.Controls.Add(this.buttonCGShowBanner);
            this.panelTemplate.Controls.Add(this.textBoxBannerContent);
            this.panelTemplate.Controls.Add(this.label6);
            this.panelTemplate.Controls.Add(this.textBoxBannerTitle);
            this.panelTemplate.Controls.Add(this.label5);
            this.panelTemplate.Controls.Add(this.label4);
            this.panelTemplate.Controls.Add(this.buttonCGBrowseNews);
            this.panelTemplate.Controls.Add(this.checkBoxCGNews);
            this.panelTemplate.Controls.Add(this.buttonCGBrowseStocks);
            this.panelTemplate.Controls.Add(this.buttonCGBrowseWeather);
            this.panelTemplate.Controls.Add(this.checkBoxCGStocks);
            this.panelTemplate.Controls.Add(this.buttonCGChangeTitle);
            this.panelTemplate.Controls.Add(this.textBoxTitle);
            this.panelTemplate.Controls.Add(this.checkBoxCGTitle);
            this.panelTemplate.Controls.Add(this.checkBoxCGLogo);
            this.panelTemplate.Controls.Add(this.panel2);
            this.panelTemplate.Controls.Add(this.comboBoxCGDemoFile);
            this.panelTemplate.Controls.Add(this.label2);
            this.panelTemplate.Enabled = false;
            this.panelTemplate.Location = new System.Drawing.Point(1008, 23);
            this.panelTemplate.Name = "panelTemplate";
            this.panelTemplate.Size = new System.Drawing.Size(265, 450);
            this.panelTemplate.TabIndex = 133;
            // 
            // labelWarn
            // 
            this.labelWarn.BackColor = System.Drawing.Color.Red;
            this.labelWarn.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.labelWarn.ForeColor = System.Drawing.Color.White;
            this.labelWarn.Location = new System.Drawing.Point(6, 70);
            this.labelWarn.Name = "labelWarn";
            this.labelWarn.Size = new System.Drawing.Size(254, 17);
            this.labelWarn.TabIndex = 26;
            this.labelWarn.Text = "Note: After load some changes may be lost";
            this.labelWarn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // buttonCGLoad
            // 
            this.buttonCGLoad.Location = new System.Drawing.Point(204, 45);
            this.buttonCGLoad.Name = "buttonCGLoad";
            this.buttonCGLoad.Size = new System.Drawing.Size(56, 23);
            this.buttonCGLoad.TabIndex = 25;
            this.buttonCGLoad.Text = "Load";
            this.buttonCGLoad.UseVisualStyleBackColor = true;
            this.buttonCGLoad.Click += new System.EventHandler(this.buttonCGLoad_Click);
            // 
            // label10
            // 
            this.label10.AutoSize = true;
            this.label10.Location = new System.Drawing.Point(213, 99);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(47, 13);
            this.label10.TabIndex = 24;
            this.label10.Text = "seconds";
            // 
            // numericEnterTime
            // 
            this.numericEnterTime.DecimalPlaces = 2;
            this.numericEnterTime.Location = new System.Drawing.Point(155, 96);
            this.numericEnterTime.Name = "numericEnterTime";
            this.numericEnterTime.Size = new System.Drawing.Size(52, 20);
            this.numericEnterTime.TabIndex = 23;
            this.numericEnterTime.Value = new decimal(new int[] {
            5,
            0,
            0,
            65536});
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(3, 99);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(137, 13);
            this.label9.TabIndex = 22;
            this.label9.Text = "Default Entance / Exit time:";
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(213, 427);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(47, 13);
            this.label8.TabIndex = 21;
            this.label8.Text = "seconds";
            // 
            // numericShowTime
            // 
            this.numericShowTime.DecimalPlaces = 1;
            this.numericShowTime.Location = new System.Drawing.Point(155, 424);
            this.numericShowTime.Name = "numericShowTime";
            this.numericShowTime.Size = new System.Drawing.Size(52, 20);
            this.numericShowTime.TabIndex = 20;
            this.numericShowTime.Value = new decimal(new int[] {
            10,
            0,
            0,
            0});
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(131, 427);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(19, 13);
            this.label7.TabIndex = 19;
            this.label7.Text = "for";
            // 
            // buttonCGShowBanner
            // 
            this.buttonCGShowBanner.Enabled = false;
            this.buttonCGShowBanner.Location = new System.Drawing.Point(52, 422);
            this.buttonCGShowBanner.Name = "buttonCGShowBanner";
            this.buttonCGShowBanner.Size = new System.Drawing.Size(75, 23);
            this.buttonCGShowBanner.TabIndex = 18;
            this.buttonCGShowBanner.Text = "Show";
            this.buttonCGShowBanner.UseVisualStyleBackColor = true;
            this.buttonCGShowBanner.Click += new System.EventHandler(this.buttonCGShowBanner_Click);
            // 
            // textBoxBannerContent
            // 
            this.textBoxBannerContent.AcceptsReturn = true;
            this.textBoxBannerContent.Location = new System.Drawing.Point(52, 377);
            this.textBoxBannerContent.Multiline = true;
            this.textBoxBannerContent.Name = "textBoxBannerContent";
            this.textBoxBannerContent.Size = new System.Drawing.Size(208, 39);
            this.textBoxBannerContent.TabIndex = 17;
            this.textBoxBannerContent.Text = "Put new content here...\r\n... and here ...";
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(3, 380);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(47, 13);
            this.label6.TabIndex = 16;
            this.label6.Text = "Content:";
            // 
            // textBoxBannerTitle
            // 
            this.textBoxBannerTitle.Location = new System.Drawing.Point(52, 351);
            this.textBoxBannerTitle.Name = "textBoxBannerTitle";
            this.textBoxBannerTitle.Size = new System.Drawing.Size(208, 20);
            this.textBoxBannerTitle.TabIndex = 15;
            this.textBoxBannerTitle.Text = "Put new title here...";
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(3, 354);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(30, 13);
            this.label5.TabIndex = 14;
            this.label5.Text = "Title:";
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(3, 331);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(74, 13);
            this.label4.TabIndex = 13;
            this.label4.Text = "Name banner:";
            // 
            // buttonCGBrowseNews
            // 
            this.buttonCGBrowseNews.Location = new System.Drawing.Point(52, 298);
            this.buttonCGBrowseNews.Name = "buttonCGBrowseNews";
            this.buttonCGBrowseNews.Size = new System.Drawing.Size(196, 23);
            this.buttonCGBrowseNews.TabIndex = 12;
            this.buttonCGBrowseNews.Text = "Browse for other source for news";
            this.buttonCGBrowseNews.UseVisualStyleBackColor = true;
            this.buttonCGBrowseNews.Click += new System.EventHandler(this.buttonCGBrowseNews_Click);
            // 
            // checkBoxCGNews
            // 
            this.checkBoxCGNews.AutoSize = true;
            this.checkBoxCGNews.Enabled = false;
            this.checkBoxCGNews.Location = new System.Drawing.Point(6, 278);
            this.checkBoxCGNews.Name = "checkBoxCGNews";
            this.checkBoxCGNews.Size = new System.Drawing.Size(146, 17);
            this.checkBoxCGNews.TabIndex = 11;
            this.checkBoxCGNews.Text = "Show news line &&  clocks";
            this.checkBoxCGNews.UseVisualStyleBackColor = true;
            this.checkBoxCGNews.Click += new System.EventHandler(this.checkBoxCGNews_CheckedChanged);
            // 
            // buttonCGBrowseStocks
            // 
            this.buttonCGBrowseStocks.Location = new System.Drawing.Point(52, 246);
            this.buttonCGBrowseStocks.Name = "buttonCGBrowseStocks";
            this.buttonCGBrowseStocks.Size = new System.Drawing.Size(196, 23);
            this.buttonCGBrowseStocks.TabIndex = 10;
            this.buttonCGBrowseStocks.Text = "Browse for other source for stocks";
            this.buttonCGBrowseStocks.UseVisualStyleBackColor = true;
            this.buttonCGBrowseStocks.Click += new System.EventHandler(this.buttonCGBrowseStocks_Click);
            // 
            // buttonCGBrowseWeather
            // 
            this.buttonCGBrowseWeather.Location = new System.Drawing.Point(52, 217);
            this.buttonCGBrowseWeather.Name = "buttonCGBrowseWeather";
            this.buttonCGBrowseWeather.Size = new System.Drawing.Size(196, 23);
            this.buttonCGBrowseWeather.TabIndex = 9;
            this.buttonCGBrowseWeather.Text = "Browse for other source for weather";
            this.buttonCGBrowseWeather.UseVisualStyleBackColor = true;
            this.buttonCGBrowseWeather.Click += new System.EventHandler(this.buttonCGBrowseWeather_Click);
            // 
            // checkBoxCGStocks
            // 
            this.checkBoxCGStocks.AutoSize = true;
            this.checkBoxCGStocks.Enabled = false;
            this.checkBoxCGStocks.Location = new System.Drawing.Point(6, 197);
            this.checkBoxCGStocks.Name = "checkBoxCGStocks";
            this.checkBoxCGStocks.Size = new System.Drawing.Size(145, 17);
            this.checkBoxCGStocks.TabIndex = 8;
            this.checkBoxCGStocks.Text = "Show Stocks &&  Weather";
            this.checkBoxCGStocks.UseVisualStyleBackColor = true;
            this.checkBoxCGStocks.Click += new System.EventHandler(this.checkBoxCGStocks_CheckedChanged);
            // 
            // buttonCGChangeTitle
            // 
            this.buttonCGChangeTitle.Location = new System.Drawing.Point(204, 165);
            this.buttonCGChangeTitle.Name = "buttonCGChangeTitle";
            this.buttonCGChangeTitle.Size = new System.Drawing.Size(56, 23);
            this.buttonCGChangeTitle.TabIndex = 7;
            this.buttonCGChangeTitle.Text = "Change";
            this.buttonCGChangeTitle.UseVisualStyleBackColor = true;
            this.buttonCGChangeTitle.Click += new System.EventHandler(this.buttonCGChangeTitle_Click);
            // 
            // textBoxTitle
            // 
            this.textBoxTitle.Location = new System.Drawing.Point(23, 167);
            this.textBoxTitle.Name = "textBoxTitle";
            this.textBoxTitle.Size = new System.Drawing.Size(175, 20);
            this.textBoxTitle.TabIndex = 6;
            this.textBoxTitle.Text = "Put new title here...";
            // 
            // checkBoxCGTitle
            // 
            this.checkBoxCGTitle.AutoSize = true;
            this.checkBoxCGTitle.Enabled = false;
            this.checkBoxCGTitle.Location = new System.Drawing.Point(6, 147);
            this.checkBoxCGTitle.Name = "checkBoxCGTitle";
            this.checkBoxCGTitle.Size = new System.Drawing.Size(76, 17);
            this.checkBoxCGTitle.TabIndex = 5;
            this.checkBoxCGTitle.Text = "Show Title";
            this.checkBoxCGTitle.UseVisualStyleBackColor = true;
            this.checkBoxCGTitle.Click += new System.EventHandler(this.checkBoxCGTitle_CheckedChanged);
            // 
            // checkBoxCGLogo
            // 
            this.checkBoxCGLogo.AutoSize = true;
            this.checkBoxCGLogo.Checked = true;
            this.checkBoxCGLogo.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkBoxCGLogo.Enabled = false;
            this.checkBoxCGLogo.Location = new System.Drawing.Point(6, 124);
            this.checkBoxCGLogo.Name = "checkBoxCGLogo";
            this.checkBoxCGLogo.Size = new System.Drawing.Size(80, 17);
            this.checkBoxCGLogo.TabIndex = 4;
            this.checkBoxCGLogo.Text = "Show Logo";
            this.checkBoxCGLogo.UseVisualStyleBackColor = true;
            this.checkBoxCGLogo.Click += new System.EventHandler(this.checkBoxCGLogo_CheckedChanged);
            // 
            // panel2
            // 
            this.panel2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.panel2.Controls.Add(this.label1);
            this.panel2.Controls.Add(this.label3);
            this.panel2.Location = new System.Drawing.Point(0, 0);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(265, 42);
            this.panel2.TabIndex = 3;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(3, 8);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(253, 26);
            this.label1.TabIndex = 4;
            this.label1.Text = "Template based CG controlling:\r\n- use predefined CG Composition for control overl" +
                "ays";
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(7, 8);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(253, 26);
            this.label3.TabIndex = 3;
            this.label3.Text = "Template based CG controlling:\r\n- use predefined CG Composition for control overl" +
                "ays";
            // 
            // comboBoxCGDemoFile
            // 
            this.comboBoxCGDemoFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxCGDemoFile.FormattingEnabled = true;
            this.comboBoxCGDemoFile.Location = new System.Drawing.Point(79, 46);
            this.comboBoxCGDemoFile.Name = "comboBoxCGDemoFile";
            this.comboBoxCGDemoFile.Size = new System.Drawing.Size(119, 21);
            this.comboBoxCGDemoFile.TabIndex = 1;
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(3, 50);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(73, 13);
            this.label2.TabIndex = 0;
            this.label2.Text = "Template File:";
            // 
            // timerList
            // 
            this.timerList.Enabled = true;
            this.timerList.Interval = 1000;
            this.timerList.Tick += new System.EventHandler(this.timerList_Tick);
            // 
            // labelInfo
            // 
            this.labelInfo.Location = new System.Drawing.Point(51, 57);
            this.labelInfo.Name = "labelInfo";
            this.labelInfo.Size = new System.Drawing.Size(190, 45);
            this.labelInfo.TabIndex = 41;
            this.labelInfo.Text = "MediaLooks MG Playout Demo Copyright 2006-2011 MediaLooks http://www.medialooks.c" +
                "om ";
            this.labelInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // checkBoxBADemo
            // 
            this.checkBoxBADemo.AutoSize = true;
            this.checkBoxBADemo.Location = new System.Drawing.Point(6, 158);
            this.checkBoxBADemo.Name = "checkBoxBADemo";
            this.checkBoxBADemo.Size = new System.Drawing.Size(161, 17);
            this.checkBoxBADemo.TabIndex = 139;
            this.checkBoxBADemo.Text = "Enable BA2011 Demo Mode";
            this.checkBoxBADemo.UseVisualStyleBackColor = true;
            this.checkBoxBADemo.CheckedChanged += new System.EventHandler(this.checkBoxDemoBA_CheckedChanged);
            // 
            // FormMain
            // 
            this.AllowDrop = true;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(1005, 753);
            this.Controls.Add(this.panelList);
            this.Controls.Add(this.checkBoxBADemo);
            this.Controls.Add(this.panel3);
            this.Controls.Add(this.buttonCGConfig);
            this.Controls.Add(this.buttonCGShowPP);
            this.Controls.Add(this.checkBoxCGDemo);
            this.Controls.Add(this.panelTemplate);
            this.Controls.Add(this.panelOutput);
            this.Controls.Add(this.panelStreaming);
            this.Controls.Add(this.comboBoxAud);
            this.Controls.Add(this.buttonCaptureFrame);
            this.Controls.Add(this.checkBoxDoubleBuffering);
            this.Controls.Add(this.buttonSecondPreview);
            this.Controls.Add(this.checkPreview);
            this.Controls.Add(this.labelAudQ);
            this.Controls.Add(this.labelVidQ);
            this.Controls.Add(this.comboBoxPreviewType);
            this.Controls.Add(this.label32);
            this.Controls.Add(this.labelFile);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.comboBoxBack);
            this.Controls.Add(this.label19);
            this.Controls.Add(this.buttonConvert);
            this.Controls.Add(this.checkKeepAspect);
            this.Controls.Add(this.panelAudio);
            this.Controls.Add(this.buttonFullScreen);
            this.Controls.Add(this.labelInfo);
            this.Controls.Add(this.comboRes);
            this.Controls.Add(this.label11);
            this.Controls.Add(this.buttonCG);
            this.Controls.Add(this.checkLoop);
            this.Controls.Add(this.pictureLogo);
            this.Controls.Add(this.labelPosAll);
            this.Controls.Add(this.trackAll);
            this.Controls.Add(this.labelPosCur);
            this.Controls.Add(this.trackCurrent);
            this.Controls.Add(this.btStop);
            this.Controls.Add(this.btPause);
            this.Controls.Add(this.btPlay);
            this.Controls.Add(this.panelPreview);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.Name = "FormMain";
            this.Text = "Broadcast Automation Platform - MediaLooks MG Playout Demo";
            this.Load += new System.EventHandler(this.FormMain_Load);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.FormMain_FormClosing);
            ((System.ComponentModel.ISupportInitialize)(this.trackAll)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.trackCurrent)).EndInit();
            this.panelPreview.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pictureBoxPreview)).EndInit();
            this.panelAudio.ResumeLayout(false);
            this.panelAudio.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarAudio)).EndInit();
            this.panelList.ResumeLayout(false);
            this.panelList.PerformLayout();
            this.panelControls.ResumeLayout(false);
            this.panelControls.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericPort)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericBitrate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictureLogo)).EndInit();
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarRight)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarLeft)).EndInit();
            this.contextMenuFile.ResumeLayout(false);
            this.panelStreaming.ResumeLayout(false);
            this.panelStreaming.PerformLayout();
            this.panelOutput.ResumeLayout(false);
            this.panelOutput.PerformLayout();
            this.panel3.ResumeLayout(false);
            this.panel3.PerformLayout();
            this.panelTemplate.ResumeLayout(false);
            this.panelTemplate.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericEnterTime)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericShowTime)).EndInit();
            this.panel2.ResumeLayout(false);
            this.panel2.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
    }
}

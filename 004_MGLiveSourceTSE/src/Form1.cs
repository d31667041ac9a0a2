/*
 * Runs a live capture window built around three external objects. A live source object renders
 * into the preview panel. A character generator sits in the source's graph as an effect filter. A
 * time-shift sink buffers recent audio and video in memory and, optionally, in a file. The device,
 * input-line, format and codec lists are filled from these objects at load, and Init must succeed
 * before the sink can start. The virtual-source and buffer-recording panels are enabled only while
 * the sink is started, and a form timer polls the sink and any active buffer recorder to refresh
 * the status labels. The character-generator controls show or hide named compositions from a
 * loaded template file; demo-mode settings are read from and written to the current user's
 * registry.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.Win32;

namespace MGLiveSourceTSE
{
	/// <summary>
	/// Summary description for Form1.
	/// </summary>
	public class Form1 : System.Windows.Forms.Form
	{
		private System.Windows.Forms.ComboBox comboInput;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.ComboBox comboFormatVid;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.ComboBox comboVidDevice;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.ComboBox comboAudDevice;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Panel panelPreview;
		private System.Windows.Forms.Button buttonClose;
		private System.Windows.Forms.Button buttonInit;
		private System.Windows.Forms.Label label6;
		private System.Windows.Forms.NumericUpDown numericMaxSize;
		private System.Windows.Forms.Label label7;
		private System.Windows.Forms.ComboBox comboVidCodec;
		private System.Windows.Forms.Button buttonStart;
		private System.Windows.Forms.Button buttonStop;
		private System.Windows.Forms.Label labelRec;
		private System.Windows.Forms.ColorDialog colorDialogKey;
		private System.Windows.Forms.OpenFileDialog openFileImage;
		private System.Windows.Forms.FontDialog fontDialogText;
		private System.Windows.Forms.ColorDialog colorDialogText;
		private System.Windows.Forms.Label label13;
		private System.Windows.Forms.ComboBox comboFormatAud;
		private System.Windows.Forms.Label label9;
		private System.Windows.Forms.Button buttonProps;
		private System.Windows.Forms.Label label10;
		private System.Windows.Forms.NumericUpDown numericMemory;
		private System.Windows.Forms.Label label11;
		private System.Windows.Forms.CheckBox checkBoxVideo;
		private System.Windows.Forms.SaveFileDialog saveFileTSE;
		private System.Windows.Forms.CheckBox checkBoxCompressed;
		private System.Windows.Forms.CheckBox checkBoxAudio;
		private System.Windows.Forms.TrackBar trackBarTSOffset;
		private System.Windows.Forms.CheckBox checkBoxRegVirtual;		
		private System.Windows.Forms.Label label8;
		private System.Windows.Forms.Label labelTSPos;
		private System.Windows.Forms.Panel panelVD;
		private System.Windows.Forms.Panel panelRec;
		private System.Windows.Forms.Panel panelTSE;
		private System.Windows.Forms.Panel panel2;
		private System.Windows.Forms.Label label14;
		private System.Windows.Forms.Label label12;
		private System.Windows.Forms.Label label17;
		private System.Windows.Forms.NumericUpDown numericTSEDuration;
		private System.Windows.Forms.Label label30;
		private System.Windows.Forms.NumericUpDown numericTSEOffset;
		private System.Windows.Forms.Label label15;
		private System.Windows.Forms.Button buttonTSERec;
		private System.Windows.Forms.Label labelTSERec;
		private System.Windows.Forms.Timer timerTSE;
		private System.Windows.Forms.SaveFileDialog saveFileTSERec_AVI;
		private System.Windows.Forms.ComboBox comboAudDevice3;
		private System.Windows.Forms.ComboBox comboAudDevice2;
		private System.Windows.Forms.RadioButton radioButtonASF;
		private System.Windows.Forms.RadioButton radioButtonAVI;
		private System.Windows.Forms.Label label16;
		private System.Windows.Forms.SaveFileDialog saveFileTSERec_ASF;
		private System.Windows.Forms.NumericUpDown numericRate;
		private System.Windows.Forms.Label label31;
		private System.Windows.Forms.CheckBox checkBoxRecompress;
		private System.Windows.Forms.OpenFileDialog openFileProfile;
		private System.Windows.Forms.Label label32;
		private System.Windows.Forms.NumericUpDown numericVirtualOffset;
		private System.Windows.Forms.CheckBox checkBoxUseMotion;
		private System.Windows.Forms.Label labelMotion;
		private System.Windows.Forms.Timer timerMotion;
		private System.Windows.Forms.CheckBox checkBoxMemoryOnly;
		private System.Windows.Forms.Button buttonSetOffset;
		private System.Windows.Forms.DateTimePicker dateTimeTSEStart;
		private System.Windows.Forms.CheckBox checkBoxUseTime;
		private System.Windows.Forms.Button buttonCG;
		private System.Windows.Forms.Panel panel3;
		private System.Windows.Forms.Label label18;
		private System.Windows.Forms.Button buttonCGConfig;
		private System.Windows.Forms.Button buttonCGShowPP;
		private System.Windows.Forms.CheckBox checkBoxCGDemo;
		private System.Windows.Forms.Panel panelTemplate;
		private System.Windows.Forms.Label labelWarn;
		private System.Windows.Forms.Button buttonCGLoad;
		private System.Windows.Forms.Label label19;
		private System.Windows.Forms.NumericUpDown numericEnterTime;
		private System.Windows.Forms.Label label20;
		private System.Windows.Forms.Label label21;
		private System.Windows.Forms.NumericUpDown numericShowTime;
		private System.Windows.Forms.Label label22;
		private System.Windows.Forms.Button buttonCGShowBanner;
		private System.Windows.Forms.TextBox textBoxBannerContent;
		private System.Windows.Forms.Label label23;
		private System.Windows.Forms.TextBox textBoxBannerTitle;
		private System.Windows.Forms.Label label24;
		private System.Windows.Forms.Label label25;
		private System.Windows.Forms.Button buttonCGBrowseNews;
		private System.Windows.Forms.CheckBox checkBoxCGNews;
		private System.Windows.Forms.Button buttonCGBrowseStocks;
		private System.Windows.Forms.Button buttonCGBrowseWeather;
		private System.Windows.Forms.CheckBox checkBoxCGStocks;
		private System.Windows.Forms.Button buttonCGChangeTitle;
		private System.Windows.Forms.TextBox textBoxTitle;
		private System.Windows.Forms.CheckBox checkBoxCGTitle;
		private System.Windows.Forms.CheckBox checkBoxCGLogo;
		private System.Windows.Forms.Panel panel1;
		private System.Windows.Forms.Label label26;
		private System.Windows.Forms.Label label27;
		private System.Windows.Forms.ComboBox comboBoxCGDemoFile;
		private System.Windows.Forms.Label label28;

		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;
		/// <summary>
		/// Created once in Form1_Load and reused across every Init/Close cycle. CloseDevice closes
		/// it but never replaces it. If creation fails this stays null and Form1_Load stops before
		/// creating anything else.
		/// </summary>
		private MGLIVESOURCELib.CoMGLiveSourceClass m_objMGLiveSource;
		/// <summary>
		/// Time-shift sink, created in Form1_Load after the device lists are filled.
		/// buttonInit_Click binds it to the running source, and the record buttons start and stop
		/// it. Every call goes through the ITSESink interface cast.
		/// </summary>
		private MGTIMESHIFTLib.CoTSESink m_objTSESink;
		/// <summary>
		/// Recorder returned by RecordBuffer2 or RecordBufferByTime. Non-null means a buffer
		/// recording is in progress, and buttonTSERec_Click uses that to choose between starting
		/// and stopping. It is set back to null on a user stop, when the timer sees the recorder's
		/// state return to none, and whenever the sink is stopped.
		/// </summary>
		private MGTIMESHIFTLib.CoTSERecorder m_pTSERecorder;
		/// <summary>
		/// Character generator inserted as an effect filter at load. It stays null if its creation
		/// throws; buttonCG_Click checks for that, but the composition handlers rely on their own
		/// try blocks.
		/// </summary>
		private MLCHARGENLib.CoMLCharGenClass m_objMLCharGen;
		/// <summary>
		/// Secondary panel that drives the same generator instance. It is created only after the
		/// generator was added to the source's graph.
		/// </summary>
		private FormCG m_formCG;
		/// <summary>
		/// Folder read from the registry's demo path. FillFileLists sets it, buttonCGLoad_Click
		/// prefixes it to template file names, and the browse dialogs open in it.
		/// </summary>
		string m_sDemoPath;

		public Form1()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			// components owns the two timers created with it, so disposing it also disposes them.
			// The source and sink objects are stopped and closed in Form1_FormClosed, not here.
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			this.comboInput = new System.Windows.Forms.ComboBox();
			this.label3 = new System.Windows.Forms.Label();
			this.comboFormatVid = new System.Windows.Forms.ComboBox();
			this.checkBoxCompressed = new System.Windows.Forms.CheckBox();
			this.label13 = new System.Windows.Forms.Label();
			this.comboFormatAud = new System.Windows.Forms.ComboBox();
			this.buttonClose = new System.Windows.Forms.Button();
			this.label2 = new System.Windows.Forms.Label();
			this.label1 = new System.Windows.Forms.Label();
			this.comboVidDevice = new System.Windows.Forms.ComboBox();
			this.label5 = new System.Windows.Forms.Label();
			this.comboAudDevice = new System.Windows.Forms.ComboBox();
			this.buttonInit = new System.Windows.Forms.Button();
			this.label4 = new System.Windows.Forms.Label();
			this.panelPreview = new System.Windows.Forms.Panel();
			this.labelMotion = new System.Windows.Forms.Label();
			this.labelRec = new System.Windows.Forms.Label();
			this.panel2 = new System.Windows.Forms.Panel();
			this.comboAudDevice3 = new System.Windows.Forms.ComboBox();
			this.comboAudDevice2 = new System.Windows.Forms.ComboBox();
			this.checkBoxAudio = new System.Windows.Forms.CheckBox();
			this.label14 = new System.Windows.Forms.Label();
			this.checkBoxVideo = new System.Windows.Forms.CheckBox();
			this.label10 = new System.Windows.Forms.Label();
			this.numericMemory = new System.Windows.Forms.NumericUpDown();
			this.label11 = new System.Windows.Forms.Label();
			this.label9 = new System.Windows.Forms.Label();
			this.buttonProps = new System.Windows.Forms.Button();
			this.buttonStop = new System.Windows.Forms.Button();
			this.buttonStart = new System.Windows.Forms.Button();
			this.numericMaxSize = new System.Windows.Forms.NumericUpDown();
			this.label7 = new System.Windows.Forms.Label();
			this.comboVidCodec = new System.Windows.Forms.ComboBox();
			this.label6 = new System.Windows.Forms.Label();
			this.colorDialogKey = new System.Windows.Forms.ColorDialog();
			this.openFileImage = new System.Windows.Forms.OpenFileDialog();
			this.fontDialogText = new System.Windows.Forms.FontDialog();
			this.colorDialogText = new System.Windows.Forms.ColorDialog();
			this.saveFileTSE = new System.Windows.Forms.SaveFileDialog();
			this.checkBoxRegVirtual = new System.Windows.Forms.CheckBox();
			this.trackBarTSOffset = new System.Windows.Forms.TrackBar();
			this.label8 = new System.Windows.Forms.Label();
			this.labelTSPos = new System.Windows.Forms.Label();
			this.panelVD = new System.Windows.Forms.Panel();
			this.buttonSetOffset = new System.Windows.Forms.Button();
			this.numericVirtualOffset = new System.Windows.Forms.NumericUpDown();
			this.label32 = new System.Windows.Forms.Label();
			this.panelRec = new System.Windows.Forms.Panel();
			this.checkBoxUseTime = new System.Windows.Forms.CheckBox();
			this.dateTimeTSEStart = new System.Windows.Forms.DateTimePicker();
			this.checkBoxUseMotion = new System.Windows.Forms.CheckBox();
			this.checkBoxRecompress = new System.Windows.Forms.CheckBox();
			this.numericTSEDuration = new System.Windows.Forms.NumericUpDown();
			this.label16 = new System.Windows.Forms.Label();
			this.radioButtonASF = new System.Windows.Forms.RadioButton();
			this.radioButtonAVI = new System.Windows.Forms.RadioButton();
			this.labelTSERec = new System.Windows.Forms.Label();
			this.label17 = new System.Windows.Forms.Label();
			this.label30 = new System.Windows.Forms.Label();
			this.numericTSEOffset = new System.Windows.Forms.NumericUpDown();
			this.label15 = new System.Windows.Forms.Label();
			this.buttonTSERec = new System.Windows.Forms.Button();
			this.panelTSE = new System.Windows.Forms.Panel();
			this.checkBoxMemoryOnly = new System.Windows.Forms.CheckBox();
			this.label31 = new System.Windows.Forms.Label();
			this.numericRate = new System.Windows.Forms.NumericUpDown();
			this.label12 = new System.Windows.Forms.Label();
			this.timerTSE = new System.Windows.Forms.Timer(this.components);
			this.saveFileTSERec_AVI = new System.Windows.Forms.SaveFileDialog();
			this.saveFileTSERec_ASF = new System.Windows.Forms.SaveFileDialog();
			this.openFileProfile = new System.Windows.Forms.OpenFileDialog();
			this.timerMotion = new System.Windows.Forms.Timer(this.components);
			this.buttonCG = new System.Windows.Forms.Button();
			this.panel3 = new System.Windows.Forms.Panel();
			this.label18 = new System.Windows.Forms.Label();
			this.buttonCGConfig = new System.Windows.Forms.Button();
			this.buttonCGShowPP = new System.Windows.Forms.Button();
			this.checkBoxCGDemo = new System.Windows.Forms.CheckBox();
			this.panelTemplate = new System.Windows.Forms.Panel();
			this.labelWarn = new System.Windows.Forms.Label();
			this.buttonCGLoad = new System.Windows.Forms.Button();
			this.label19 = new System.Windows.Forms.Label();
			this.numericEnterTime = new System.Windows.Forms.NumericUpDown();
			this.label20 = new System.Windows.Forms.Label();
			this.label21 = new System.Windows.Forms.Label();
			this.numericShowTime = new System.Windows.Forms.NumericUpDown();
			this.label22 = new System.Windows.Forms.Label();
			this.buttonCGShowBanner = new System.Windows.Forms.Button();
			this.textBoxBannerContent = new System.Windows.Forms.TextBox();
			this.label23 = new System.Windows.Forms.Label();
			this.textBoxBannerTitle = new System.Windows.Forms.TextBox();
			this.label24 = new System.Windows.Forms.Label();
			this.label25 = new System.Windows.Forms.Label();
			this.buttonCGBrowseNews = new System.Windows.Forms.Button();
			this.checkBoxCGNews = new System.Windows.Forms.CheckBox();
			this.buttonCGBrowseStocks = new System.Windows.Forms.Button();
			this.buttonCGBrowseWeather = new System.Windows.Forms.Button();
			this.checkBoxCGStocks = new System.Windows.Forms.CheckBox();
			this.buttonCGChangeTitle = new System.Windows.Forms.Button();
			this.textBoxTitle = new System.Windows.Forms.TextBox();
			this.checkBoxCGTitle = new System.Windows.Forms.CheckBox();
			this.checkBoxCGLogo = new System.Windows.Forms.CheckBox();
			this.panel1 = new System.Windows.Forms.Panel();
			this.label26 = new System.Windows.Forms.Label();
			this.label27 = new System.Windows.Forms.Label();
			this.comboBoxCGDemoFile = new System.Windows.Forms.ComboBox();
			this.label28 = new System.Windows.Forms.Label();
			this.panelPreview.SuspendLayout();
			this.panel2.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.numericMemory)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.numericMaxSize)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.trackBarTSOffset)).BeginInit();
			this.panelVD.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.numericVirtualOffset)).BeginInit();
			this.panelRec.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.numericTSEDuration)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.numericTSEOffset)).BeginInit();
			this.panelTSE.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.numericRate)).BeginInit();
			this.panel3.SuspendLayout();
			this.panelTemplate.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.numericEnterTime)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.numericShowTime)).BeginInit();
			this.panel1.SuspendLayout();
			this.SuspendLayout();
			// 
			// comboInput
			// 
			this.comboInput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboInput.Enabled = false;
			this.comboInput.Location = new System.Drawing.Point(10, 310);
			this.comboInput.Name = "comboInput";
			this.comboInput.Size = new System.Drawing.Size(176, 21);
			this.comboInput.TabIndex = 16;
			this.comboInput.SelectedIndexChanged += new System.EventHandler(this.comboInput_SelectedIndexChanged);
			// 
			// label3
			// 
			this.label3.Location = new System.Drawing.Point(10, 119);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(100, 16);
			this.label3.TabIndex = 21;
			this.label3.Text = "Video Format:";
			// 
			// comboFormatVid
			// 
			this.comboFormatVid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboFormatVid.Enabled = false;
			this.comboFormatVid.Location = new System.Drawing.Point(10, 135);
			this.comboFormatVid.Name = "comboFormatVid";
			this.comboFormatVid.Size = new System.Drawing.Size(176, 21);
			this.comboFormatVid.TabIndex = 20;
			// 
			// checkBoxCompressed
			// 
			this.checkBoxCompressed.AutoSize = true;
			this.checkBoxCompressed.Location = new System.Drawing.Point(10, 74);
			this.checkBoxCompressed.Name = "checkBoxCompressed";
			this.checkBoxCompressed.Size = new System.Drawing.Size(177, 17);
			this.checkBoxCompressed.TabIndex = 28;
			this.checkBoxCompressed.Text = "Compressed ( for DV Cam Only )";
			this.checkBoxCompressed.UseVisualStyleBackColor = true;
			this.checkBoxCompressed.CheckedChanged += new System.EventHandler(this.checkBoxCompressed_CheckedChanged);
			// 
			// label13
			// 
			this.label13.Location = new System.Drawing.Point(8, 255);
			this.label13.Name = "label13";
			this.label13.Size = new System.Drawing.Size(100, 16);
			this.label13.TabIndex = 27;
			this.label13.Text = "Audio Format:";
			// 
			// comboFormatAud
			// 
			this.comboFormatAud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboFormatAud.Enabled = false;
			this.comboFormatAud.Location = new System.Drawing.Point(9, 271);
			this.comboFormatAud.Name = "comboFormatAud";
			this.comboFormatAud.Size = new System.Drawing.Size(176, 21);
			this.comboFormatAud.TabIndex = 26;
			// 
			// buttonClose
			// 
			this.buttonClose.Enabled = false;
			this.buttonClose.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.buttonClose.Location = new System.Drawing.Point(106, 339);
			this.buttonClose.Name = "buttonClose";
			this.buttonClose.Size = new System.Drawing.Size(80, 23);
			this.buttonClose.TabIndex = 25;
			this.buttonClose.Text = "Close";
			this.buttonClose.Click += new System.EventHandler(this.buttonClose_Click);
			// 
			// label2
			// 
			this.label2.Location = new System.Drawing.Point(10, 294);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(100, 16);
			this.label2.TabIndex = 24;
			this.label2.Text = "Input Line:";
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(10, 31);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(100, 16);
			this.label1.TabIndex = 15;
			this.label1.Text = "Video Device:";
			// 
			// comboVidDevice
			// 
			this.comboVidDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboVidDevice.Location = new System.Drawing.Point(10, 47);
			this.comboVidDevice.Name = "comboVidDevice";
			this.comboVidDevice.Size = new System.Drawing.Size(176, 21);
			this.comboVidDevice.TabIndex = 14;
			this.comboVidDevice.SelectedIndexChanged += new System.EventHandler(this.comboVidDevice_SelectedIndexChanged);
			// 
			// label5
			// 
			this.label5.Location = new System.Drawing.Point(10, 158);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(100, 16);
			this.label5.TabIndex = 23;
			this.label5.Text = "Audio Devices:";
			// 
			// comboAudDevice
			// 
			this.comboAudDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboAudDevice.Location = new System.Drawing.Point(10, 174);
			this.comboAudDevice.Name = "comboAudDevice";
			this.comboAudDevice.Size = new System.Drawing.Size(176, 21);
			this.comboAudDevice.TabIndex = 22;
			this.comboAudDevice.SelectedIndexChanged += new System.EventHandler(this.comboAudDevice_SelectedIndexChanged);
			// 
			// buttonInit
			// 
			this.buttonInit.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.buttonInit.Location = new System.Drawing.Point(10, 339);
			this.buttonInit.Name = "buttonInit";
			this.buttonInit.Size = new System.Drawing.Size(80, 23);
			this.buttonInit.TabIndex = 19;
			this.buttonInit.Text = "Init";
			this.buttonInit.Click += new System.EventHandler(this.buttonInit_Click);
			// 
			// label4
			// 
			this.label4.Location = new System.Drawing.Point(2, 10);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(204, 48);
			this.label4.TabIndex = 36;
			this.label4.Text = "AlnoDex MGLiveSource/TSE Demo \r\nCopyright 2007-09 AlnoDex \r\nhttp://www.med" +
    "ialooks.example";
			this.label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// panelPreview
			// 
			this.panelPreview.BackColor = System.Drawing.Color.DodgerBlue;
			this.panelPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.panelPreview.Controls.Add(this.labelMotion);
			this.panelPreview.Controls.Add(this.labelRec);
			this.panelPreview.Location = new System.Drawing.Point(208, 8);
			this.panelPreview.Name = "panelPreview";
			this.panelPreview.Size = new System.Drawing.Size(720, 576);
			this.panelPreview.TabIndex = 38;
			// 
			// labelMotion
			// 
			this.labelMotion.BackColor = System.Drawing.Color.Red;
			this.labelMotion.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
			this.labelMotion.ForeColor = System.Drawing.Color.White;
			this.labelMotion.Location = new System.Drawing.Point(3, 535);
			this.labelMotion.Name = "labelMotion";
			this.labelMotion.Size = new System.Drawing.Size(709, 15);
			this.labelMotion.TabIndex = 1;
			this.labelMotion.Text = "  Detect Motion    Time:  0.00   Diff Blocks: 0   Slow Diff Blocks: 0";
			this.labelMotion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.labelMotion.Visible = false;
			// 
			// labelRec
			// 
			this.labelRec.BackColor = System.Drawing.Color.Red;
			this.labelRec.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
			this.labelRec.ForeColor = System.Drawing.Color.White;
			this.labelRec.Location = new System.Drawing.Point(3, 555);
			this.labelRec.Name = "labelRec";
			this.labelRec.Size = new System.Drawing.Size(709, 15);
			this.labelRec.TabIndex = 0;
			this.labelRec.Text = "  TSE Record:  [0:00:00-0:00:00]   0.00 Seconds (00:00:00)";
			this.labelRec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.labelRec.Visible = false;
			// 
			// panel2
			// 
			this.panel2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
			this.panel2.Controls.Add(this.comboAudDevice3);
			this.panel2.Controls.Add(this.comboAudDevice2);
			this.panel2.Controls.Add(this.checkBoxAudio);
			this.panel2.Controls.Add(this.label14);
			this.panel2.Controls.Add(this.checkBoxCompressed);
			this.panel2.Controls.Add(this.label1);
			this.panel2.Controls.Add(this.checkBoxVideo);
			this.panel2.Controls.Add(this.label13);
			this.panel2.Controls.Add(this.comboFormatVid);
			this.panel2.Controls.Add(this.comboFormatAud);
			this.panel2.Controls.Add(this.label3);
			this.panel2.Controls.Add(this.buttonClose);
			this.panel2.Controls.Add(this.comboInput);
			this.panel2.Controls.Add(this.label2);
			this.panel2.Controls.Add(this.buttonInit);
			this.panel2.Controls.Add(this.comboAudDevice);
			this.panel2.Controls.Add(this.comboVidDevice);
			this.panel2.Controls.Add(this.label5);
			this.panel2.Location = new System.Drawing.Point(8, 61);
			this.panel2.Name = "panel2";
			this.panel2.Size = new System.Drawing.Size(194, 399);
			this.panel2.TabIndex = 77;
			// 
			// comboAudDevice3
			// 
			this.comboAudDevice3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboAudDevice3.Location = new System.Drawing.Point(10, 228);
			this.comboAudDevice3.Name = "comboAudDevice3";
			this.comboAudDevice3.Size = new System.Drawing.Size(176, 21);
			this.comboAudDevice3.TabIndex = 75;
			// 
			// comboAudDevice2
			// 
			this.comboAudDevice2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboAudDevice2.Location = new System.Drawing.Point(10, 201);
			this.comboAudDevice2.Name = "comboAudDevice2";
			this.comboAudDevice2.Size = new System.Drawing.Size(176, 21);
			this.comboAudDevice2.TabIndex = 74;
			// 
			// checkBoxAudio
			// 
			this.checkBoxAudio.AutoSize = true;
			this.checkBoxAudio.Location = new System.Drawing.Point(101, 372);
			this.checkBoxAudio.Name = "checkBoxAudio";
			this.checkBoxAudio.Size = new System.Drawing.Size(94, 17);
			this.checkBoxAudio.TabIndex = 73;
			this.checkBoxAudio.Text = "Audio Preview";
			this.checkBoxAudio.UseVisualStyleBackColor = true;
			this.checkBoxAudio.CheckedChanged += new System.EventHandler(this.checkBoxAudio_CheckedChanged);
			// 
			// label14
			// 
			this.label14.AutoSize = true;
			this.label14.Location = new System.Drawing.Point(6, 6);
			this.label14.Name = "label14";
			this.label14.Size = new System.Drawing.Size(179, 13);
			this.label14.TabIndex = 29;
			this.label14.Text = "AlnoDex MG Live Source Object";
			// 
			// checkBoxVideo
			// 
			this.checkBoxVideo.AutoSize = true;
			this.checkBoxVideo.Checked = true;
			this.checkBoxVideo.CheckState = System.Windows.Forms.CheckState.Checked;
			this.checkBoxVideo.Location = new System.Drawing.Point(8, 371);
			this.checkBoxVideo.Name = "checkBoxVideo";
			this.checkBoxVideo.Size = new System.Drawing.Size(94, 17);
			this.checkBoxVideo.TabIndex = 72;
			this.checkBoxVideo.Text = "Video Preview";
			this.checkBoxVideo.UseVisualStyleBackColor = true;
			this.checkBoxVideo.CheckedChanged += new System.EventHandler(this.checkBoxPreview_CheckedChanged);
			// 
			// label10
			// 
			this.label10.AutoSize = true;
			this.label10.Location = new System.Drawing.Point(8, 103);
			this.label10.Name = "label10";
			this.label10.Size = new System.Drawing.Size(101, 13);
			this.label10.TabIndex = 49;
			this.label10.Text = "Memory Buffer Size:";
			// 
			// numericMemory
			// 
			this.numericMemory.Cursor = System.Windows.Forms.Cursors.Default;
			this.numericMemory.Location = new System.Drawing.Point(7, 120);
			this.numericMemory.Maximum = new decimal(new int[] {
            2000,
            0,
            0,
            0});
			this.numericMemory.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
			this.numericMemory.Name = "numericMemory";
			this.numericMemory.Size = new System.Drawing.Size(64, 20);
			this.numericMemory.TabIndex = 48;
			this.numericMemory.Value = new decimal(new int[] {
            64,
            0,
            0,
            0});
			// 
			// label11
			// 
			this.label11.Location = new System.Drawing.Point(76, 120);
			this.label11.Name = "label11";
			this.label11.Size = new System.Drawing.Size(27, 20);
			this.label11.TabIndex = 47;
			this.label11.Text = "MB";
			this.label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// label9
			// 
			this.label9.AutoSize = true;
			this.label9.Location = new System.Drawing.Point(8, 149);
			this.label9.Name = "label9";
			this.label9.Size = new System.Drawing.Size(131, 13);
			this.label9.TabIndex = 43;
			this.label9.Text = "Time-Shift Buffer Duration:";
			// 
			// buttonProps
			// 
			this.buttonProps.Location = new System.Drawing.Point(98, 75);
			this.buttonProps.Name = "buttonProps";
			this.buttonProps.Size = new System.Drawing.Size(86, 23);
			this.buttonProps.TabIndex = 42;
			this.buttonProps.Text = "Codec Props";
			this.buttonProps.UseVisualStyleBackColor = true;
			this.buttonProps.Click += new System.EventHandler(this.buttonProps_Click);
			// 
			// buttonStop
			// 
			this.buttonStop.Enabled = false;
			this.buttonStop.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.buttonStop.Location = new System.Drawing.Point(98, 194);
			this.buttonStop.Name = "buttonStop";
			this.buttonStop.Size = new System.Drawing.Size(87, 23);
			this.buttonStop.TabIndex = 41;
			this.buttonStop.Text = "Stop Record";
			this.buttonStop.Click += new System.EventHandler(this.buttonStop_Click);
			// 
			// buttonStart
			// 
			this.buttonStart.Enabled = false;
			this.buttonStart.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.buttonStart.Location = new System.Drawing.Point(6, 194);
			this.buttonStart.Name = "buttonStart";
			this.buttonStart.Size = new System.Drawing.Size(90, 23);
			this.buttonStart.TabIndex = 40;
			this.buttonStart.Text = "Start Record";
			this.buttonStart.Click += new System.EventHandler(this.buttonStart_Click);
			// 
			// numericMaxSize
			// 
			this.numericMaxSize.Cursor = System.Windows.Forms.Cursors.Default;
			this.numericMaxSize.Increment = new decimal(new int[] {
            100,
            0,
            0,
            0});
			this.numericMaxSize.Location = new System.Drawing.Point(7, 166);
			this.numericMaxSize.Maximum = new decimal(new int[] {
            100000,
            0,
            0,
            0});
			this.numericMaxSize.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            -2147483648});
			this.numericMaxSize.Name = "numericMaxSize";
			this.numericMaxSize.Size = new System.Drawing.Size(63, 20);
			this.numericMaxSize.TabIndex = 34;
			this.numericMaxSize.Value = new decimal(new int[] {
            3600,
            0,
            0,
            0});
			// 
			// label7
			// 
			this.label7.Location = new System.Drawing.Point(76, 165);
			this.label7.Name = "label7";
			this.label7.Size = new System.Drawing.Size(27, 20);
			this.label7.TabIndex = 33;
			this.label7.Text = "sec";
			this.label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// comboVidCodec
			// 
			this.comboVidCodec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboVidCodec.Location = new System.Drawing.Point(8, 49);
			this.comboVidCodec.Name = "comboVidCodec";
			this.comboVidCodec.Size = new System.Drawing.Size(176, 21);
			this.comboVidCodec.TabIndex = 26;
			this.comboVidCodec.SelectedIndexChanged += new System.EventHandler(this.comboVidCodec_SelectedIndexChanged);
			// 
			// label6
			// 
			this.label6.Location = new System.Drawing.Point(8, 33);
			this.label6.Name = "label6";
			this.label6.Size = new System.Drawing.Size(100, 16);
			this.label6.TabIndex = 27;
			this.label6.Text = "Video Codec:";
			// 
			// openFileImage
			// 
			this.openFileImage.Filter = "Image Files (*.bmp,*.jpg,*.tga,*.gif,*.png,*.tif,*.wmf,*.rtf)|*.bmp;*.jpg;*.tga;*.g" +
    "if;*.png;*.tif;*.wmf;*.rtf";
			// 
			// saveFileTSE
			// 
			this.saveFileTSE.DefaultExt = "ml-tse";
			this.saveFileTSE.Filter = "TSE Files (*.ml-tse)|*.ml-tse|All Files|*.*";
			// 
			// checkBoxRegVirtual
			// 
			this.checkBoxRegVirtual.AutoSize = true;
			this.checkBoxRegVirtual.Location = new System.Drawing.Point(7, 8);
			this.checkBoxRegVirtual.Name = "checkBoxRegVirtual";
			this.checkBoxRegVirtual.Size = new System.Drawing.Size(201, 17);
			this.checkBoxRegVirtual.TabIndex = 0;
			this.checkBoxRegVirtual.Text = "Register Virtual Audio/Video Sources";
			this.checkBoxRegVirtual.UseVisualStyleBackColor = true;
			this.checkBoxRegVirtual.CheckedChanged += new System.EventHandler(this.checkBoxRegVirtual_CheckedChanged);
			// 
			// trackBarTSOffset
			// 
			this.trackBarTSOffset.AutoSize = false;
			this.trackBarTSOffset.Enabled = false;
			this.trackBarTSOffset.Location = new System.Drawing.Point(7, 77);
			this.trackBarTSOffset.Name = "trackBarTSOffset";
			this.trackBarTSOffset.Size = new System.Drawing.Size(276, 21);
			this.trackBarTSOffset.TabIndex = 1;
			this.trackBarTSOffset.TickStyle = System.Windows.Forms.TickStyle.TopLeft;
			this.trackBarTSOffset.Scroll += new System.EventHandler(this.trackBarTSOffset_Scroll);
			// 
			// label8
			// 
			this.label8.AutoSize = true;
			this.label8.Location = new System.Drawing.Point(7, 57);
			this.label8.Name = "label8";
			this.label8.Size = new System.Drawing.Size(101, 13);
			this.label8.TabIndex = 2;
			this.label8.Text = "Source Time Offset:";
			// 
			// labelTSPos
			// 
			this.labelTSPos.BackColor = System.Drawing.Color.Black;
			this.labelTSPos.Enabled = false;
			this.labelTSPos.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
			this.labelTSPos.ForeColor = System.Drawing.Color.Lime;
			this.labelTSPos.Location = new System.Drawing.Point(7, 33);
			this.labelTSPos.Name = "labelTSPos";
			this.labelTSPos.Size = new System.Drawing.Size(276, 15);
			this.labelTSPos.TabIndex = 3;
			this.labelTSPos.Text = "Time: 00:00:00 (0000.00 seconds backward)";
			this.labelTSPos.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			// 
			// panelVD
			// 
			this.panelVD.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
			this.panelVD.Controls.Add(this.buttonSetOffset);
			this.panelVD.Controls.Add(this.numericVirtualOffset);
			this.panelVD.Controls.Add(this.labelTSPos);
			this.panelVD.Controls.Add(this.label8);
			this.panelVD.Controls.Add(this.checkBoxRegVirtual);
			this.panelVD.Controls.Add(this.trackBarTSOffset);
			this.panelVD.Controls.Add(this.label32);
			this.panelVD.Enabled = false;
			this.panelVD.Location = new System.Drawing.Point(208, 591);
			this.panelVD.Name = "panelVD";
			this.panelVD.Size = new System.Drawing.Size(291, 107);
			this.panelVD.TabIndex = 75;
			// 
			// buttonSetOffset
			// 
			this.buttonSetOffset.Location = new System.Drawing.Point(243, 53);
			this.buttonSetOffset.Name = "buttonSetOffset";
			this.buttonSetOffset.Size = new System.Drawing.Size(40, 23);
			this.buttonSetOffset.TabIndex = 15;
			this.buttonSetOffset.Text = "Set";
			this.buttonSetOffset.UseVisualStyleBackColor = true;
			this.buttonSetOffset.Click += new System.EventHandler(this.buttonSetOffset_Click);
			// 
			// numericVirtualOffset
			// 
			this.numericVirtualOffset.DecimalPlaces = 2;
			this.numericVirtualOffset.Location = new System.Drawing.Point(109, 54);
			this.numericVirtualOffset.Maximum = new decimal(new int[] {
            10000,
            0,
            0,
            0});
			this.numericVirtualOffset.Name = "numericVirtualOffset";
			this.numericVirtualOffset.Size = new System.Drawing.Size(63, 20);
			this.numericVirtualOffset.TabIndex = 13;
			this.numericVirtualOffset.Value = new decimal(new int[] {
            10,
            0,
            0,
            0});
			this.numericVirtualOffset.ValueChanged += new System.EventHandler(this.numericVirtualOffset_ValueChanged);
			// 
			// label32
			// 
			this.label32.AutoSize = true;
			this.label32.Location = new System.Drawing.Point(171, 58);
			this.label32.Name = "label32";
			this.label32.Size = new System.Drawing.Size(66, 13);
			this.label32.TabIndex = 14;
			this.label32.Text = "( sec. back )";
			// 
			// panelRec
			// 
			this.panelRec.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
			this.panelRec.Controls.Add(this.checkBoxUseTime);
			this.panelRec.Controls.Add(this.dateTimeTSEStart);
			this.panelRec.Controls.Add(this.checkBoxUseMotion);
			this.panelRec.Controls.Add(this.checkBoxRecompress);
			this.panelRec.Controls.Add(this.numericTSEDuration);
			this.panelRec.Controls.Add(this.label16);
			this.panelRec.Controls.Add(this.radioButtonASF);
			this.panelRec.Controls.Add(this.radioButtonAVI);
			this.panelRec.Controls.Add(this.labelTSERec);
			this.panelRec.Controls.Add(this.label17);
			this.panelRec.Controls.Add(this.label30);
			this.panelRec.Controls.Add(this.numericTSEOffset);
			this.panelRec.Controls.Add(this.label15);
			this.panelRec.Controls.Add(this.buttonTSERec);
			this.panelRec.Enabled = false;
			this.panelRec.Location = new System.Drawing.Point(505, 590);
			this.panelRec.Name = "panelRec";
			this.panelRec.Size = new System.Drawing.Size(306, 108);
			this.panelRec.TabIndex = 76;
			// 
			// checkBoxUseTime
			// 
			this.checkBoxUseTime.AutoSize = true;
			this.checkBoxUseTime.Location = new System.Drawing.Point(222, 31);
			this.checkBoxUseTime.Name = "checkBoxUseTime";
			this.checkBoxUseTime.Size = new System.Drawing.Size(71, 17);
			this.checkBoxUseTime.TabIndex = 15;
			this.checkBoxUseTime.Text = "Use Time";
			this.checkBoxUseTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.checkBoxUseTime.UseVisualStyleBackColor = true;
			this.checkBoxUseTime.CheckedChanged += new System.EventHandler(this.checkBoxUseTime_CheckedChanged);
			// 
			// dateTimeTSEStart
			// 
			this.dateTimeTSEStart.Enabled = false;
			this.dateTimeTSEStart.Format = System.Windows.Forms.DateTimePickerFormat.Time;
			this.dateTimeTSEStart.Location = new System.Drawing.Point(103, 56);
			this.dateTimeTSEStart.Name = "dateTimeTSEStart";
			this.dateTimeTSEStart.Size = new System.Drawing.Size(68, 20);
			this.dateTimeTSEStart.TabIndex = 14;
			// 
			// checkBoxUseMotion
			// 
			this.checkBoxUseMotion.AutoSize = true;
			this.checkBoxUseMotion.Location = new System.Drawing.Point(9, 32);
			this.checkBoxUseMotion.Name = "checkBoxUseMotion";
			this.checkBoxUseMotion.Size = new System.Drawing.Size(129, 17);
			this.checkBoxUseMotion.TabIndex = 13;
			this.checkBoxUseMotion.Text = "Use Motion Detection";
			this.checkBoxUseMotion.UseVisualStyleBackColor = true;
			this.checkBoxUseMotion.CheckedChanged += new System.EventHandler(this.checkBoxUseMotion_CheckedChanged);
			// 
			// checkBoxRecompress
			// 
			this.checkBoxRecompress.AutoSize = true;
			this.checkBoxRecompress.Enabled = false;
			this.checkBoxRecompress.Location = new System.Drawing.Point(222, 6);
			this.checkBoxRecompress.Name = "checkBoxRecompress";
			this.checkBoxRecompress.Size = new System.Drawing.Size(85, 17);
			this.checkBoxRecompress.TabIndex = 12;
			this.checkBoxRecompress.Text = "Recompress";
			this.checkBoxRecompress.UseVisualStyleBackColor = true;
			// 
			// numericTSEDuration
			// 
			this.numericTSEDuration.DecimalPlaces = 2;
			this.numericTSEDuration.Location = new System.Drawing.Point(223, 56);
			this.numericTSEDuration.Name = "numericTSEDuration";
			this.numericTSEDuration.Size = new System.Drawing.Size(54, 20);
			this.numericTSEDuration.TabIndex = 5;
			this.numericTSEDuration.Value = new decimal(new int[] {
            20,
            0,
            0,
            0});
			// 
			// label16
			// 
			this.label16.AutoSize = true;
			this.label16.Location = new System.Drawing.Point(278, 59);
			this.label16.Name = "label16";
			this.label16.Size = new System.Drawing.Size(27, 13);
			this.label16.TabIndex = 11;
			this.label16.Text = "sec.";
			// 
			// radioButtonASF
			// 
			this.radioButtonASF.AutoSize = true;
			this.radioButtonASF.Location = new System.Drawing.Point(177, 5);
			this.radioButtonASF.Name = "radioButtonASF";
			this.radioButtonASF.Size = new System.Drawing.Size(45, 17);
			this.radioButtonASF.TabIndex = 10;
			this.radioButtonASF.Text = "ASF";
			this.radioButtonASF.UseVisualStyleBackColor = true;
			this.radioButtonASF.Click += new System.EventHandler(this.radioButtonASF_Click);
			// 
			// radioButtonAVI
			// 
			this.radioButtonAVI.AutoSize = true;
			this.radioButtonAVI.Checked = true;
			this.radioButtonAVI.Location = new System.Drawing.Point(133, 5);
			this.radioButtonAVI.Name = "radioButtonAVI";
			this.radioButtonAVI.Size = new System.Drawing.Size(42, 17);
			this.radioButtonAVI.TabIndex = 9;
			this.radioButtonAVI.TabStop = true;
			this.radioButtonAVI.Text = "AVI";
			this.radioButtonAVI.UseVisualStyleBackColor = true;
			this.radioButtonAVI.CheckedChanged += new System.EventHandler(this.radioButtonAVI_CheckedChanged);
			// 
			// labelTSERec
			// 
			this.labelTSERec.BackColor = System.Drawing.Color.Black;
			this.labelTSERec.Enabled = false;
			this.labelTSERec.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
			this.labelTSERec.ForeColor = System.Drawing.Color.Lime;
			this.labelTSERec.Location = new System.Drawing.Point(9, 83);
			this.labelTSERec.Name = "labelTSERec";
			this.labelTSERec.Size = new System.Drawing.Size(290, 15);
			this.labelTSERec.TabIndex = 4;
			this.labelTSERec.Text = "Recorded: 0000.00 from (0000.00-0000.00)";
			this.labelTSERec.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			// 
			// label17
			// 
			this.label17.AutoSize = true;
			this.label17.Location = new System.Drawing.Point(6, 7);
			this.label17.Name = "label17";
			this.label17.Size = new System.Drawing.Size(120, 13);
			this.label17.TabIndex = 8;
			this.label17.Text = "Time-Shifting Recording";
			// 
			// label30
			// 
			this.label30.AutoSize = true;
			this.label30.Location = new System.Drawing.Point(172, 59);
			this.label30.Name = "label30";
			this.label30.Size = new System.Drawing.Size(50, 13);
			this.label30.TabIndex = 4;
			this.label30.Text = "Duration:";
			// 
			// numericTSEOffset
			// 
			this.numericTSEOffset.DecimalPlaces = 2;
			this.numericTSEOffset.Location = new System.Drawing.Point(47, 56);
			this.numericTSEOffset.Name = "numericTSEOffset";
			this.numericTSEOffset.Size = new System.Drawing.Size(54, 20);
			this.numericTSEOffset.TabIndex = 2;
			this.numericTSEOffset.Value = new decimal(new int[] {
            10,
            0,
            0,
            0});
			// 
			// label15
			// 
			this.label15.AutoSize = true;
			this.label15.Location = new System.Drawing.Point(10, 59);
			this.label15.Name = "label15";
			this.label15.Size = new System.Drawing.Size(38, 13);
			this.label15.TabIndex = 1;
			this.label15.Text = "Offset:";
			// 
			// buttonTSERec
			// 
			this.buttonTSERec.Location = new System.Drawing.Point(144, 27);
			this.buttonTSERec.Name = "buttonTSERec";
			this.buttonTSERec.Size = new System.Drawing.Size(72, 23);
			this.buttonTSERec.TabIndex = 0;
			this.buttonTSERec.Text = "Record";
			this.buttonTSERec.UseVisualStyleBackColor = true;
			this.buttonTSERec.Click += new System.EventHandler(this.buttonTSERec_Click);
			// 
			// panelTSE
			// 
			this.panelTSE.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
			this.panelTSE.Controls.Add(this.checkBoxMemoryOnly);
			this.panelTSE.Controls.Add(this.label31);
			this.panelTSE.Controls.Add(this.numericMaxSize);
			this.panelTSE.Controls.Add(this.label9);
			this.panelTSE.Controls.Add(this.numericRate);
			this.panelTSE.Controls.Add(this.label7);
			this.panelTSE.Controls.Add(this.label12);
			this.panelTSE.Controls.Add(this.label10);
			this.panelTSE.Controls.Add(this.label6);
			this.panelTSE.Controls.Add(this.numericMemory);
			this.panelTSE.Controls.Add(this.comboVidCodec);
			this.panelTSE.Controls.Add(this.label11);
			this.panelTSE.Controls.Add(this.buttonProps);
			this.panelTSE.Controls.Add(this.buttonStart);
			this.panelTSE.Controls.Add(this.buttonStop);
			this.panelTSE.Enabled = false;
			this.panelTSE.Location = new System.Drawing.Point(8, 471);
			this.panelTSE.Name = "panelTSE";
			this.panelTSE.Size = new System.Drawing.Size(194, 227);
			this.panelTSE.TabIndex = 77;
			// 
			// checkBoxMemoryOnly
			// 
			this.checkBoxMemoryOnly.AutoSize = true;
			this.checkBoxMemoryOnly.Location = new System.Drawing.Point(99, 123);
			this.checkBoxMemoryOnly.Name = "checkBoxMemoryOnly";
			this.checkBoxMemoryOnly.Size = new System.Drawing.Size(87, 17);
			this.checkBoxMemoryOnly.TabIndex = 53;
			this.checkBoxMemoryOnly.Text = "Memory Only";
			this.checkBoxMemoryOnly.UseVisualStyleBackColor = true;
			this.checkBoxMemoryOnly.CheckedChanged += new System.EventHandler(this.checkBoxMemoryOnly_CheckedChanged);
			// 
			// label31
			// 
			this.label31.AutoSize = true;
			this.label31.Location = new System.Drawing.Point(61, 81);
			this.label31.Name = "label31";
			this.label31.Size = new System.Drawing.Size(31, 13);
			this.label31.TabIndex = 52;
			this.label31.Text = "Kbps";
			// 
			// numericRate
			// 
			this.numericRate.Enabled = false;
			this.numericRate.Increment = new decimal(new int[] {
            100,
            0,
            0,
            0});
			this.numericRate.Location = new System.Drawing.Point(8, 77);
			this.numericRate.Maximum = new decimal(new int[] {
            10000,
            0,
            0,
            0});
			this.numericRate.Name = "numericRate";
			this.numericRate.Size = new System.Drawing.Size(51, 20);
			this.numericRate.TabIndex = 51;
			this.numericRate.Value = new decimal(new int[] {
            1500,
            0,
            0,
            0});
			this.numericRate.ValueChanged += new System.EventHandler(this.numericRate_ValueChanged);
			// 
			// label12
			// 
			this.label12.AutoSize = true;
			this.label12.Location = new System.Drawing.Point(6, 6);
			this.label12.Name = "label12";
			this.label12.Size = new System.Drawing.Size(166, 13);
			this.label12.TabIndex = 50;
			this.label12.Text = "AlnoDex MG TimeShift Object";
			// 
			// timerTSE
			// 
			this.timerTSE.Tick += new System.EventHandler(this.timerTSE_Tick);
			// 
			// saveFileTSERec_AVI
			// 
			this.saveFileTSERec_AVI.DefaultExt = "avi";
			this.saveFileTSERec_AVI.Filter = "AVI Files (*.avi)|*.avi|All Files|*.*";
			// 
			// saveFileTSERec_ASF
			// 
			this.saveFileTSERec_ASF.DefaultExt = "asf";
			this.saveFileTSERec_ASF.Filter = "ASF Files (*.asf)|*.asf;*.wmv|All Files|*.*";
			// 
			// openFileProfile
			// 
			this.openFileProfile.Filter = "Windows Media Profiles (*.prx)|*.prx";
			this.openFileProfile.Title = "Select Windows Media Profile (Cancel for write uncompresses audio)";
			// 
			// timerMotion
			// 
			this.timerMotion.Interval = 5000;
			// 
			// buttonCG
			// 
			this.buttonCG.Enabled = false;
			this.buttonCG.Location = new System.Drawing.Point(817, 675);
			this.buttonCG.Name = "buttonCG";
			this.buttonCG.Size = new System.Drawing.Size(111, 23);
			this.buttonCG.TabIndex = 78;
			this.buttonCG.Text = "CG Config >>";
			this.buttonCG.UseVisualStyleBackColor = true;
			this.buttonCG.Click += new System.EventHandler(this.buttonCG_Click);
			// 
			// panel3
			// 
			this.panel3.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
			this.panel3.Controls.Add(this.label18);
			this.panel3.Location = new System.Drawing.Point(934, 516);
			this.panel3.Name = "panel3";
			this.panel3.Size = new System.Drawing.Size(265, 39);
			this.panel3.TabIndex = 137;
			// 
			// label18
			// 
			this.label18.AutoSize = true;
			this.label18.Location = new System.Drawing.Point(5, 5);
			this.label18.Name = "label18";
			this.label18.Size = new System.Drawing.Size(106, 26);
			this.label18.TabIndex = 4;
			this.label18.Text = "Manul CG Controlling\r\n(advanced)";
			// 
			// buttonCGConfig
			// 
			this.buttonCGConfig.Location = new System.Drawing.Point(934, 561);
			this.buttonCGConfig.Name = "buttonCGConfig";
			this.buttonCGConfig.Size = new System.Drawing.Size(129, 23);
			this.buttonCGConfig.TabIndex = 136;
			this.buttonCGConfig.Text = "Show CG Config Panel";
			this.buttonCGConfig.UseVisualStyleBackColor = true;
			this.buttonCGConfig.Click += new System.EventHandler(this.buttonCGConfig_Click);
			// 
			// buttonCGShowPP
			// 
			this.buttonCGShowPP.Location = new System.Drawing.Point(1070, 561);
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
			this.checkBoxCGDemo.Location = new System.Drawing.Point(935, 8);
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
			this.panelTemplate.Controls.Add(this.label19);
			this.panelTemplate.Controls.Add(this.numericEnterTime);
			this.panelTemplate.Controls.Add(this.label20);
			this.panelTemplate.Controls.Add(this.label21);
			this.panelTemplate.Controls.Add(this.numericShowTime);
			this.panelTemplate.Controls.Add(this.label22);
			this.panelTemplate.Controls.Add(this.buttonCGShowBanner);
			this.panelTemplate.Controls.Add(this.textBoxBannerContent);
			this.panelTemplate.Controls.Add(this.label23);
			this.panelTemplate.Controls.Add(this.textBoxBannerTitle);
			this.panelTemplate.Controls.Add(this.label24);
			this.panelTemplate.Controls.Add(this.label25);
			this.panelTemplate.Controls.Add(this.buttonCGBrowseNews);
			this.panelTemplate.Controls.Add(this.checkBoxCGNews);
			this.panelTemplate.Controls.Add(this.buttonCGBrowseStocks);
			this.panelTemplate.Controls.Add(this.buttonCGBrowseWeather);
			this.panelTemplate.Controls.Add(this.checkBoxCGStocks);
			this.panelTemplate.Controls.Add(this.buttonCGChangeTitle);
			this.panelTemplate.Controls.Add(this.textBoxTitle);
			this.panelTemplate.Controls.Add(this.checkBoxCGTitle);
			this.panelTemplate.Controls.Add(this.checkBoxCGLogo);
			this.panelTemplate.Controls.Add(this.panel1);
			this.panelTemplate.Controls.Add(this.comboBoxCGDemoFile);
			this.panelTemplate.Controls.Add(this.label28);
			this.panelTemplate.Enabled = false;
			this.panelTemplate.Location = new System.Drawing.Point(934, 27);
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
			// label19
			// 
			this.label19.AutoSize = true;
			this.label19.Location = new System.Drawing.Point(213, 99);
			this.label19.Name = "label19";
			this.label19.Size = new System.Drawing.Size(47, 13);
			this.label19.TabIndex = 24;
			this.label19.Text = "seconds";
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
			// label20
			// 
			this.label20.AutoSize = true;
			this.label20.Location = new System.Drawing.Point(3, 99);
			this.label20.Name = "label20";
			this.label20.Size = new System.Drawing.Size(137, 13);
			this.label20.TabIndex = 22;
			this.label20.Text = "Default Entance / Exit time:";
			// 
			// label21
			// 
			this.label21.AutoSize = true;
			this.label21.Location = new System.Drawing.Point(213, 427);
			this.label21.Name = "label21";
			this.label21.Size = new System.Drawing.Size(47, 13);
			this.label21.TabIndex = 21;
			this.label21.Text = "seconds";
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
			// label22
			// 
			this.label22.AutoSize = true;
			this.label22.Location = new System.Drawing.Point(131, 427);
			this.label22.Name = "label22";
			this.label22.Size = new System.Drawing.Size(19, 13);
			this.label22.TabIndex = 19;
			this.label22.Text = "for";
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
			// label23
			// 
			this.label23.AutoSize = true;
			this.label23.Location = new System.Drawing.Point(3, 380);
			this.label23.Name = "label23";
			this.label23.Size = new System.Drawing.Size(47, 13);
			this.label23.TabIndex = 16;
			this.label23.Text = "Content:";
			// 
			// textBoxBannerTitle
			// 
			this.textBoxBannerTitle.Location = new System.Drawing.Point(52, 351);
			this.textBoxBannerTitle.Name = "textBoxBannerTitle";
			this.textBoxBannerTitle.Size = new System.Drawing.Size(208, 20);
			this.textBoxBannerTitle.TabIndex = 15;
			this.textBoxBannerTitle.Text = "Put new title here...";
			// 
			// label24
			// 
			this.label24.AutoSize = true;
			this.label24.Location = new System.Drawing.Point(3, 354);
			this.label24.Name = "label24";
			this.label24.Size = new System.Drawing.Size(30, 13);
			this.label24.TabIndex = 14;
			this.label24.Text = "Title:";
			// 
			// label25
			// 
			this.label25.AutoSize = true;
			this.label25.Location = new System.Drawing.Point(3, 331);
			this.label25.Name = "label25";
			this.label25.Size = new System.Drawing.Size(74, 13);
			this.label25.TabIndex = 13;
			this.label25.Text = "Name banner:";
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
			this.checkBoxCGNews.CheckedChanged += new System.EventHandler(this.checkBoxCGNews_CheckedChanged);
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
			this.checkBoxCGStocks.CheckedChanged += new System.EventHandler(this.checkBoxCGStocks_CheckedChanged);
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
			this.checkBoxCGTitle.CheckedChanged += new System.EventHandler(this.checkBoxCGTitle_CheckedChanged);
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
			this.checkBoxCGLogo.CheckedChanged += new System.EventHandler(this.checkBoxCGLogo_CheckedChanged);
			// 
			// panel1
			// 
			this.panel1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
			this.panel1.Controls.Add(this.label26);
			this.panel1.Controls.Add(this.label27);
			this.panel1.Location = new System.Drawing.Point(0, 0);
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size(265, 42);
			this.panel1.TabIndex = 3;
			// 
			// label26
			// 
			this.label26.AutoSize = true;
			this.label26.Location = new System.Drawing.Point(3, 8);
			this.label26.Name = "label26";
			this.label26.Size = new System.Drawing.Size(253, 26);
			this.label26.TabIndex = 4;
			this.label26.Text = "Template based CG controlling:\r\n- use predefined CG Composition for control overl" +
    "ays";
			// 
			// label27
			// 
			this.label27.AutoSize = true;
			this.label27.Location = new System.Drawing.Point(7, 8);
			this.label27.Name = "label27";
			this.label27.Size = new System.Drawing.Size(253, 26);
			this.label27.TabIndex = 3;
			this.label27.Text = "Template based CG controlling:\r\n- use predefined CG Composition for control overl" +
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
			// label28
			// 
			this.label28.AutoSize = true;
			this.label28.Location = new System.Drawing.Point(3, 50);
			this.label28.Name = "label28";
			this.label28.Size = new System.Drawing.Size(73, 13);
			this.label28.TabIndex = 0;
			this.label28.Text = "Template File:";
			// 
			// Form1
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.BackColor = System.Drawing.Color.White;
			this.ClientSize = new System.Drawing.Size(932, 707);
			this.Controls.Add(this.panel3);
			this.Controls.Add(this.buttonCGConfig);
			this.Controls.Add(this.buttonCGShowPP);
			this.Controls.Add(this.checkBoxCGDemo);
			this.Controls.Add(this.panelTemplate);
			this.Controls.Add(this.buttonCG);
			this.Controls.Add(this.panel2);
			this.Controls.Add(this.panelTSE);
			this.Controls.Add(this.panelRec);
			this.Controls.Add(this.panelVD);
			this.Controls.Add(this.panelPreview);
			this.Controls.Add(this.label4);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.MaximizeBox = false;
			this.Name = "Form1";
			this.Text = "Broadcast Automation Platform - MGLiveSource with TimeShift Demo";
			this.Load += new System.EventHandler(this.Form1_Load);
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Form1_FormClosed);
			this.panelPreview.ResumeLayout(false);
			this.panel2.ResumeLayout(false);
			this.panel2.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.numericMemory)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.numericMaxSize)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.trackBarTSOffset)).EndInit();
			this.panelVD.ResumeLayout(false);
			this.panelVD.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.numericVirtualOffset)).EndInit();
			this.panelRec.ResumeLayout(false);
			this.panelRec.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.numericTSEDuration)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.numericTSEOffset)).EndInit();
			this.panelTSE.ResumeLayout(false);
			this.panelTSE.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.numericRate)).EndInit();
			this.panel3.ResumeLayout(false);
			this.panel3.PerformLayout();
			this.panelTemplate.ResumeLayout(false);
			this.panelTemplate.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.numericEnterTime)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.numericShowTime)).EndInit();
			this.panel1.ResumeLayout(false);
			this.panel1.PerformLayout();
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion

		/// <summary>
		/// The main entry point for the application.
		/// </summary>
		[STAThread]
		static void Main()
		{
			Application.EnableVisualStyles();
            Application.DoEvents();
			// Run blocks until the main form closes; Form1_FormClosed tears down the sink and
			// source before it returns.
			Application.Run(new Form1());
		}

		/// <summary>
		/// Builds the object chain in a fixed order: source, then character generator, then device
		/// lists, then sink, then codec list. FillCodecs needs the sink, and the device handlers
		/// need the source, so the order cannot be rearranged freely.
		/// </summary>
		private void Form1_Load(object sender, System.EventArgs e)
		{
			try
			{
				m_objMGLiveSource = new MGLIVESOURCELib.CoMGLiveSourceClass();
				// Compressed output off and video enabled on stream 0 match the initial check box
				// states. The preview is drawn into panelPreview by passing its window handle as
				// an int.
				m_objMGLiveSource.UseCompressedOutput(0);
				m_objMGLiveSource.EnableVideo(0, 1);
				m_objMGLiveSource.SetOutputWindow(0, panelPreview.Handle.ToInt32(), 0);
			}
			catch(Exception ex)
			{
				MessageBox.Show("Error create MGLiveSource object:\n" + ex.ToString(), "MGLiveSource TSE Demo");
				// Without the source nothing else can work, so loading stops here: device lists
				// stay empty and the sink is never created.
				return;
			}

			// Add MLCharGen as an effect filter in the device graph
			try
			{
				// Any failure from here to buttonCG.Enabled is swallowed, which leaves the CG
				// expand button disabled and the rest of the demo working without overlays.
				m_objMLCharGen = new MLCHARGENLib.CoMLCharGenClass();
				m_objMLCharGen.UseExtraBuffer(0);
				m_objMGLiveSource.AddFilter(MGLIVESOURCELib.eMGFilterType.eMGLS_FT_Effect, m_objMLCharGen, "AlnoDex Character Generator");

                //	create panel with controls for operating with MLCharGen
				m_formCG = new FormCG();
				// The secondary panel receives the same generator, so both panels act on one
				// instance and its loaded compositions.
				m_formCG.m_pMLCharGen = m_objMLCharGen;
                // Reads demo mode and the template folder from the registry, then fills the
                // template list. A missing folder throws inside this try, which also keeps
                // buttonCG disabled.
                UpdateDemoMode();
                buttonCG.Enabled = true;
			}
            catch (Exception) { }

            //	fill controls with devices, inputs and formats
			FillDevices();
			// Calling the handler directly pushes the selected video device to the source and
			// fills the input and format lists. Setting SelectedIndex inside FillDevices may
			// already have fired it, so it can run twice.
			comboVidDevice_SelectedIndexChanged(sender, e);

			try
			{
				// If the sink cannot be created, loading returns before FillCodecs, so the codec
				// list stays empty.
				m_objTSESink = new MGTIMESHIFTLib.CoTSESinkClass();
			}
            catch (Exception ex)
            {
                MessageBox.Show("Error create MGLiveSource object:\n" + ex.ToString(), "MGLiveSource TSE Demo");
				return;
			}

			FillCodecs();
		}

		/// <summary>
		/// The sink is stopped and closed before the source. Each object has its own try, so a
		/// failure in the first (for example a sink that was never initialized) does not skip
		/// closing the source.
		/// </summary>
		private void Form1_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
		{

			try
			{
				((MGTIMESHIFTLib.ITSESink)m_objTSESink).Stop();
				((MGTIMESHIFTLib.ITSESink)m_objTSESink).Close();
			}
			catch(Exception) { }
    
			try
			{
				m_objMGLiveSource.Stop();
				m_objMGLiveSource.Close();
			}
			catch(Exception) { }			
		}

		/// <summary>
		/// Fills four lists from the source object. The video and main audio lists select their
		/// first entry, and those selections fire their change handlers. The two backup audio lists
		/// select their last entry and have no handlers, so nothing reaches the source for them
		/// until Init.
		/// </summary>
		private void FillDevices()
		{
			comboVidDevice.Items.Clear();

			// fill video devices
			int nCount = 0;
			try
			{
                // If the count query throws, nCount stays 0 and the list stays empty. If a name
                // query throws partway through, the names already added remain.
                m_objMGLiveSource.GetAvailableDeviceCount(out nCount, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Video);
				string sName;
				for(int i = 0; i < nCount; i++)
				{
                    m_objMGLiveSource.GetDeviceName(i, out sName, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Video);
					comboVidDevice.Items.Add(sName);
				}
			} 
            catch (Exception) { }

            if (comboVidDevice.Items.Count == 0)
            {
				// With no selection, SelectedItem stays null, so later SetDevice calls for video
				// fail and are reported by buttonInit_Click.
				MessageBox.Show("No video capture device available", "MGLiveSource TSE Demo");
            }
            else
            {
                // Moving from -1 to 0 raises comboVidDevice_SelectedIndexChanged, which applies
                // the device immediately.
                comboVidDevice.SelectedIndex = 0;
            }

			// fill audio devices
			comboAudDevice.Items.Clear();
			nCount = 0;
			try
			{
                m_objMGLiveSource.GetAvailableDeviceCount(out nCount, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Audio);
				string sName;
				for(int i = 0; i < nCount; i++)
				{
                    m_objMGLiveSource.GetDeviceName(i, out sName, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Audio);
					comboAudDevice.Items.Add(sName);
				}
			} 
			catch {	}
            
            if (comboAudDevice.Items.Count == 0)
			{
				MessageBox.Show("No audio capture device available", "MGLiveSource TSE Demo");
			}
            else
            {
                // Likewise raises comboAudDevice_SelectedIndexChanged, which applies the audio
                // device and fills its formats.
                comboAudDevice.SelectedIndex = 0;
            }


            //	backup sources
			nCount = 0;
			comboAudDevice2.Items.Clear();
			try
			{
				// The second and third audio lists are filled the same way, but no message is
				// shown when they come back empty.
				m_objMGLiveSource.GetAvailableDeviceCount(out nCount, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Audio2);
				string sName;
				for(int i = 0; i < nCount; i++)
				{
                    m_objMGLiveSource.GetDeviceName(i, out sName, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Audio2);
					comboAudDevice2.Items.Add(sName);
				}
			} 
			catch {	}
            if (comboAudDevice2.Items.Count > 0)
            {
				// Picks the last entry rather than the first. For example, with three devices
				// listed this selects index 2.
				comboAudDevice2.SelectedIndex = comboAudDevice2.Items.Count - 1;
            }

			nCount = 0;
			comboAudDevice3.Items.Clear();
			try
			{
				m_objMGLiveSource.GetAvailableDeviceCount(out nCount, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Audio3);
				string sName;
				for(int i = 0; i < nCount; i++)
				{
                    m_objMGLiveSource.GetDeviceName(i, out sName, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Audio3);
					comboAudDevice3.Items.Add(sName);
				}
			} 
			catch {	}
            if (comboAudDevice3.Items.Count > 0)
            {
				comboAudDevice3.SelectedIndex = comboAudDevice3.Items.Count - 1;
            }
		}

		/// <summary>
		/// Rebuilds the input-line list for whatever video device the source currently has. The
		/// combo stays disabled when the device reports no lines.
		/// </summary>
		private void UpdateInputs()
		{
			comboInput.Enabled = false;
			comboInput.Items.Clear();

			int nCount = 0;
			try
			{
                m_objMGLiveSource.GetLinesCount(out nCount, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Video);
				string sName;
				for(int i = 0; i < nCount; i++)
				{
					m_objMGLiveSource.GetLineName(i, out sName, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Video);
					comboInput.Items.Add(sName);
				}
			} 
			catch	{}
            if (comboInput.Items.Count > 0)
            {
				comboInput.Enabled = true;
				int nLine = 0;
				try
				{
					// The line index reported by the source is used directly as the combo index.
					// Setting it raises comboInput_SelectedIndexChanged, which writes the same
					// line back. An out-of-range index throws and is ignored, leaving no
					// selection.
					m_objMGLiveSource.GetLine(ref nLine, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Video);
					comboInput.SelectedIndex = nLine;
				}
				catch	{}
			}
		}

		/// <summary>
		/// Rebuilds the video format list for the current device and selects the source's current
		/// format.
		/// </summary>
		private void UpdateVidFormats()
		{
			comboFormatVid.Enabled = false;
			comboFormatVid.Items.Clear();

			int nCount = 0;
			try
			{
                m_objMGLiveSource.GetFormatCount(out nCount, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Video);
				string sName;
				for(int i = 0; i < nCount; i++)
				{
					m_objMGLiveSource.GetFormatName(i, out sName, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Video);
					comboFormatVid.Items.Add(sName);
				}
			} 
			catch {	}

            if (comboFormatVid.Items.Count > 0)
            {
				comboFormatVid.Enabled = true;
				int nFormat = 0;
				string sFormat = null;
                m_objMGLiveSource.GetFormat(ref nFormat, ref sFormat, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Video);
                // An index of -1 means the current format is not one of the listed entries, so its
                // reported name is assigned to Text instead of choosing an index.
                if (nFormat != -1)
                {
					comboFormatVid.SelectedIndex = nFormat;
                }
                else
                {
					comboFormatVid.Text = sFormat;
                }
			}
		}

		/// <summary>
		/// Same pattern as the video formats, but here the current-format query is guarded. If it
		/// throws, nFormat stays 0 and the first listed format is selected.
		/// </summary>
		private void UpdateAudFormats()
		{
			comboFormatAud.Enabled = false;
			comboFormatAud.Items.Clear();

			int nCount = 0;
			try
			{
                m_objMGLiveSource.GetFormatCount(out nCount, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Audio);
				string sName;
				for(int i = 0; i < nCount; i++)
				{
					m_objMGLiveSource.GetFormatName(i, out sName, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Audio);
					comboFormatAud.Items.Add(sName);
				}
			} 
			catch {	}

            if (comboFormatAud.Items.Count > 0)
            {
				comboFormatAud.Enabled = true;
				int nFormat = 0;
				string sFormat = "";
				try
				{
                    m_objMGLiveSource.GetFormat(ref nFormat, ref sFormat, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Audio);
				} catch	{}

                if (nFormat != -1)
                {
					comboFormatAud.SelectedIndex = nFormat;
                }
                else
                {
					comboFormatAud.Text = sFormat;
                }
			}
		}

		private void comboVidDevice_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			try
			{
				// If the device cannot be set, the selection reverts to whatever device the source
				// reports as current. Index 0, when the list has one, is a last resort. Changing
				// SelectedIndex re-enters this handler.
				m_objMGLiveSource.SetDevice(comboVidDevice.SelectedItem.ToString(), MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Video);
			}
            catch
            {
                string sName = null;
                try
                {
                    m_objMGLiveSource.GetDevice(ref sName, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Video);
                    int nFind = comboVidDevice.FindStringExact(sName);
                    if (nFind >= 0)
						comboVidDevice.SelectedIndex = nFind;
                }
                catch
                {
                    if (comboVidDevice.Items.Count > 0)
                        comboVidDevice.SelectedIndex = 0;
                }
            }
			// Input lines and formats belong to the chosen video device, so both lists are
			// reloaded after every selection change, including the re-entrant one from the
			// fallback above.
			UpdateInputs();
			UpdateVidFormats();
		}

		/// <summary>
		/// Applies the chosen audio device. On failure, the selection moves to the device the
		/// source reports, or to index 0 if that query also fails.
		/// </summary>
		private void comboAudDevice_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			try
			{
                m_objMGLiveSource.SetDevice(comboAudDevice.SelectedItem.ToString(), MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Audio);
			}
            catch
            {
                string sName = null;
                try
                {
                    m_objMGLiveSource.GetDevice(ref sName, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Audio);
                    int nFind = comboAudDevice.FindStringExact(sName);
                    if (nFind >= 0)
						comboAudDevice.SelectedIndex = nFind;
                }
                catch
                {
                    comboAudDevice.SelectedIndex = 0;
                }
            }

			// Only audio formats depend on the audio device; there is no audio line list.
			UpdateAudFormats();
		}

		/// <summary>
		/// On failure, relisting from the source makes the combo show the line actually in use.
		/// UpdateInputs then sets SelectedIndex, which re-enters this handler with that line.
		/// </summary>
		private void comboInput_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			try
			{
				m_objMGLiveSource.SetLine(comboInput.SelectedIndex, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Video);
			}
			catch
			{
				UpdateInputs();
			}
		}

		/// <summary>
		/// Reapplies every setting and starts the source, then binds the sink to it. Each stage
		/// reports its own error. Video, main audio and the start-up stage abort Init; the backup
		/// audio stages only warn.
		/// </summary>
		private void buttonInit_Click(object sender, System.EventArgs e)
		{
			// Closing first makes Init repeatable: the sink is stopped and both objects are closed
			// before the settings are pushed again.
			CloseDevice();

			try
			{
				// Settings go in dependency order: output mode, then device, then the format and
				// line indices that refer to that device's lists.
				m_objMGLiveSource.UseCompressedOutput(checkBoxCompressed.Checked ? 1 : 0);
            
				// With no video device listed, SelectedItem is null, so this throws and the catch
				// below reports it and aborts.
				m_objMGLiveSource.SetDevice(comboVidDevice.SelectedItem.ToString(), MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Video);
				if(comboFormatVid.Items.Count > 0)
					m_objMGLiveSource.SetFormat(comboFormatVid.SelectedIndex, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Video);
				if(comboInput.Items.Count > 0)
					m_objMGLiveSource.SetLine(comboInput.SelectedIndex, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Video);
			}
			catch(Exception ex)
			{
				MessageBox.Show("Error select '" + comboVidDevice.Text + "' video device:\n" + ex.ToString(), "MGLiveSource TSE Demo");
				return;
			}

			try
			{				
				// Audio is optional: when nothing is selected (index -1), no audio device is set
				// and Init continues.
				if(comboAudDevice.SelectedIndex >= 0)
				{
                    m_objMGLiveSource.SetDevice(comboAudDevice.SelectedItem.ToString(), MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Audio);
					if(comboFormatAud.Items.Count > 0)
					{
                        m_objMGLiveSource.SetFormat(comboFormatAud.SelectedIndex, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Audio);
					}
				}
			}
			catch(Exception ex)
			{
				MessageBox.Show("Error select '" + comboAudDevice.SelectedItem.ToString() + "' audio device:\n" + ex.ToString(), "MGLiveSource TSE Demo");
				return;
			}

			// backup audio
			try
			{
				// A failure for either backup device is reported but does not stop initialization.
				if(comboAudDevice2.SelectedIndex >= 0)
				{
                    m_objMGLiveSource.SetDevice(comboAudDevice2.SelectedItem.ToString(), MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Audio2);
				}
			}
			catch(Exception ex)
			{
				MessageBox.Show("Error select '" + comboAudDevice2.SelectedItem.ToString() + "' second audio device:\n" + ex.ToString(), "MGLiveSource Broadcasting Demo");
			}

			// backup audio
			try
			{
				if(comboAudDevice3.SelectedIndex >= 0)
				{
                    m_objMGLiveSource.SetDevice(comboAudDevice3.SelectedItem.ToString(), MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Audio3);
				}
			}
			catch(Exception ex)
			{
				MessageBox.Show("Error select '" + comboAudDevice3.SelectedItem.ToString() + "' third audio device:\n" + ex.ToString(), "MGLiveSource Broadcasting Demo");
			}

			// init
			try
			{
				// The preview flags are read from the check boxes right before Init, so changes
				// made while closed take effect here.
				m_objMGLiveSource.EnableVideo(0, checkBoxVideo.Checked ? 1 : 0);
				m_objMGLiveSource.EnableAudio(0, checkBoxAudio.Checked ? 1 : 0);
				object obj = new object();
				m_objMGLiveSource.Init(obj, "MG Live Source");
				// Start is called right after Init, so the preview starts without a further step.
				m_objMGLiveSource.Start(0);
			}
			catch(Exception ex)
			{
				MessageBox.Show("Error Initialize MGLiveSource object:\n" + ex.ToString(), "MGLiveSource TSE Demo");
				return;
			}

			// Once the source runs, device, format and mode choices are locked until CloseDevice
			// re-enables them. The input-line combo is not disabled here.
			buttonInit.Enabled = false;
			buttonClose.Enabled = true;
			comboVidDevice.Enabled = false;
			comboAudDevice.Enabled = false;
			comboAudDevice2.Enabled = false;
			comboAudDevice3.Enabled = false;
			comboFormatVid.Enabled = false;
			comboFormatAud.Enabled = false;
			checkBoxCompressed.Enabled = false;

			// The sink is bound to the running source. If this fails, the source keeps running
			// while panelTSE stays disabled, so Close is the remaining action.
			try
			{
                ((MGTIMESHIFTLib.ITSESink)m_objTSESink).Init(m_objMGLiveSource, "MG TSE Sink");
			}
			catch(Exception ex)
			{
				MessageBox.Show("Error Initialize MG TSE Sink:\n" + ex.ToString(), "MGLiveSource TSE Demo");
				return;
			}
			// Start becomes available only after the sink is bound; Stop stays off until a start
			// succeeds.
			panelTSE.Enabled = true;
			buttonStart.Enabled = true;
			buttonStop.Enabled = false;
		}

		private void buttonClose_Click(object sender, System.EventArgs e)
		{
			CloseDevice();
		}

		/// <summary>
		/// Shared by the Close button and by Init's restart.
		/// </summary>
		private void CloseDevice()
		{
			// Called first so the sink is stopped and the recording controls are reset before
			// either object is closed.
			buttonStop_Click(this, new EventArgs());
			// All the control resets below sit in the same try as the two Close calls, so if
			// either Close throws, the controls keep their running state.
			try
			{
				((MGTIMESHIFTLib.ITSESink)m_objTSESink).Close();
				m_objMGLiveSource.Close();

				panelTSE.Enabled = false;
				buttonInit.Enabled = true;
				buttonClose.Enabled = false;
				comboVidDevice.Enabled = true;
				comboAudDevice.Enabled = true;
				comboAudDevice2.Enabled = true;
				comboAudDevice3.Enabled = true;
				comboFormatVid.Enabled = true;
				comboFormatAud.Enabled = true;
				checkBoxCompressed.Enabled = true;
				buttonStart.Enabled = false;
				buttonStop.Enabled = false;
				panelTSE.Enabled = true;
				labelRec.Visible = false;
				labelRec.BringToFront();
				panelVD.Enabled = false;
				panelRec.Enabled = false;
				timerTSE.Enabled = false;
				buttonTSERec.Text = "Record";
				labelTSERec.Enabled = false;
				m_pTSERecorder = null;
			}
			catch(Exception) {}
		}
		
		/// <summary>
		/// If the source rejects the change, the box is unchecked. That raises this handler again,
		/// which then asks the source to disable video.
		/// </summary>
		private void checkBoxPreview_CheckedChanged(object sender, System.EventArgs e)
		{
			try
			{
				m_objMGLiveSource.EnableVideo(0, checkBoxVideo.Checked ? 1 : 0);
			}
			catch(Exception)
			{
				checkBoxVideo.Checked = false;
			}
		}

		/// <summary>
		/// Same recovery as the video preview box: a rejected change unchecks the box and re-enters
		/// with a disable request.
		/// </summary>
		private void checkBoxAudio_CheckedChanged(object sender, System.EventArgs e)
		{
			try
			{
				m_objMGLiveSource.EnableAudio(0, checkBoxAudio.Checked ? 1 : 0);
			}
			catch(Exception)
			{
				checkBoxAudio.Checked = false;
			}
		}

		/// <summary>
		/// Only item 0 of the codec list is relabelled to match the mode. The codec names after it
		/// stay as FillCodecs left them at load.
		/// </summary>
		private void checkBoxCompressed_CheckedChanged(object sender, System.EventArgs e)
		{
			if(comboVidCodec.Items.Count > 0)
			{
				comboVidCodec.Items[0] = checkBoxCompressed.Checked ? "<Source Compression>" : "<Uncompressed>";
			}

			try
			{
				m_objMGLiveSource.UseCompressedOutput(checkBoxCompressed.Checked ? 1 : 0);
			}
			catch(Exception)
			{
				checkBoxCompressed.Checked = false;
			}
		}

		/// <summary>
		/// Entry 0 is always a placeholder meaning no sink codec, and the sink's codecs follow at
		/// indices 1..n. In compressed mode only the placeholder is added.
		/// </summary>
		void FillCodecs()
		{
			string sName = null;
            comboVidCodec.Items.Clear();
            if(checkBoxCompressed.Checked == true)
            {
                comboVidCodec.Items.Add("<Source Compression>");
                comboVidCodec.SelectedIndex = 0;
            }
            else
            {
                comboVidCodec.Items.Add("<Uncompressed>");
                try
                {
                    int nCount = 0;
                    ((MGTIMESHIFTLib.ITSESink)m_objTSESink).GetVideoCodecCount(ref nCount);
                    for(int i = 0; i < nCount; i++)
                    {
                        ((MGTIMESHIFTLib.ITSESink)m_objTSESink).GetVideoCodecName(i, ref sName);
                        comboVidCodec.Items.Add(sName);
                    }

                    if(comboVidCodec.Items.Count > 0)
                    {
                        ((MGTIMESHIFTLib.ITSESink)m_objTSESink).GetVideoCodec(ref sName);
                        // FindString matches by prefix. The check nFind > 0 excludes the
                        // placeholder, so an unmatched or empty codec name falls back to index 0.
                        // Either assignment raises comboVidCodec_SelectedIndexChanged, which sends
                        // the choice back to the sink.
                        int nFind = comboVidCodec.FindString(sName);
                        if(nFind > 0)
                        comboVidCodec.SelectedIndex = nFind;
                        else
                        comboVidCodec.SelectedIndex = 0;
                    }
                }catch(Exception) {}
            }
		}

        /// <summary>
        /// In memory-only mode the storage duration is sent as 0, so the seconds field has no
        /// effect and is disabled.
        /// </summary>
        private void checkBoxMemoryOnly_CheckedChanged(object sender, EventArgs e)
        {
            numericMaxSize.Enabled = !(checkBoxMemoryOnly.Checked);
        }

		/// <summary>
		/// Asks for the buffer file, configures the sink and starts it. Cancelling the dialog
		/// changes nothing.
		/// </summary>
		private void buttonStart_Click(object sender, System.EventArgs e)
		{
			if(saveFileTSE.ShowDialog(this) == DialogResult.OK)
			{
				// Memory size is megabytes times 1024*1024: the default 64 gives 67,108,864 bytes,
				// and the maximum 2000 gives 2,097,152,000, still below int.MaxValue. The storage
				// duration in seconds is 0 in memory-only mode, otherwise numericMaxSize (default
				// 3600). The file name is set before Start(1).
				try
				{
                    // For codec names containing "DMO", the codec is cleared and set again just
                    // before starting. Other codecs rely on the selection handler having already
                    // set them.
                    if (comboVidCodec.SelectedItem.ToString().Contains("DMO"))
                    {
                        ((MGTIMESHIFTLib.ITSESink)m_objTSESink).SetVideoCodec("");
                        ((MGTIMESHIFTLib.ITSESink)m_objTSESink).SetVideoCodec(comboVidCodec.SelectedItem.ToString()); 
                    }

					((MGTIMESHIFTLib.ITSESink)m_objTSESink).SetMemoryBufferSize((int)(numericMemory.Value) * 1024 * 1024);
                    ((MGTIMESHIFTLib.ITSESink)m_objTSESink).SetStorageParam((double)(checkBoxMemoryOnly.Checked ? 0 : (int)(numericMaxSize.Value)), 0, MGTIMESHIFTLib.eTimeShiftUnits.eTSS_Seconds);
					((MGTIMESHIFTLib.ITSESink)m_objTSESink).SetFileName(saveFileTSE.FileName, 0);
					((MGTIMESHIFTLib.ITSESink)m_objTSESink).Start(1);
				}
				catch(Exception ex)
				{
					// On failure the method returns before any control changes, so the form stays
					// in its pre-start state.
					MessageBox.Show("Error Start MG TSE Sink:\n" + ex.ToString(), "MGLiveSource TSE Demo");
					return;
				}

				// labelRec sits inside panelPreview; it is shown and moved to the front of that
				// panel's controls.
				labelRec.Visible = true;
				labelRec.SendToBack();
				labelRec.BringToFront();

				// Buffer settings are locked while the sink runs. The virtual-source and recording
				// panels and the polling timer are active only in this state.
				comboVidCodec.Enabled = false;
				buttonProps.Enabled = false;
				numericMaxSize.Enabled = false;
				numericMemory.Enabled = false;
				checkBoxMemoryOnly.Enabled = false;
				buttonStop.Enabled = true;
				buttonStart.Enabled = false;
				panelVD.Enabled = true;
				panelRec.Enabled = true;
				timerTSE.Enabled = true;
			}
		}

		/// <summary>
		/// Also called from CloseDevice. A failing Stop is ignored, so the controls always return
		/// to the stopped state.
		/// </summary>
		private void buttonStop_Click(object sender, System.EventArgs e)
		{
			try
			{
				((MGTIMESHIFTLib.ITSESink)m_objTSESink).Stop();
			}
			catch(Exception) {}

			labelRec.Visible = false;
			labelRec.BringToFront();	
			buttonStop.Enabled = false;
			buttonStart.Enabled = true;
			comboVidCodec.Enabled = true;
			buttonProps.Enabled = true;
			// Restores the max-size field without overriding memory-only mode.
			numericMaxSize.Enabled = !checkBoxMemoryOnly.Checked;
			numericMemory.Enabled = true;
            checkBoxMemoryOnly.Enabled = true;
			panelVD.Enabled = false;
			panelRec.Enabled = false;
			// Unchecking raises checkBoxRegVirtual_CheckedChanged, which removes the virtual
			// source from the sink.
			checkBoxRegVirtual.Checked = false;
			timerTSE.Enabled = false;
			buttonTSERec.Text = "Record";
			labelTSERec.Enabled = false;
			// Only the reference is dropped here; StopRecording is not called on the recorder.
			m_pTSERecorder = null;
		}

		/// <summary>
		/// Runs at the Timer default interval of 100 ms while the sink is started. Everything
		/// shares one try, so one failing query skips the remaining label updates for that tick.
		/// </summary>
		private void timerTSE_Tick(object sender, System.EventArgs e)
		{
			try
			{
				double dblDur = 0;
				((MGTIMESHIFTLib.ITSESink)m_objTSESink).GetRecordedDuration(ref dblDur);
				MGTIMESHIFTLib.MG_DATETIME pTimeStart = new MGTIMESHIFTLib.MG_DATETIME();
				MGTIMESHIFTLib.MG_DATETIME pTimeStop = new MGTIMESHIFTLib.MG_DATETIME();
				((MGTIMESHIFTLib.ITSESink)m_objTSESink).GetAvailableTimes(ref pTimeStart, ref pTimeStop);
				// A default DateTime is midnight of year 1, so adding the duration and formatting
				// with "T" shows it as a clock time. For example, 3725.5 seconds shows as 1:02:05;
				// durations over a day wrap.
				System.DateTime tm = new System.DateTime();
				tm = tm.AddSeconds(dblDur);
				// Hours are printed unpadded and minutes and seconds padded to two digits. For
				// example, 9, 5 and 7 show as 9:05:07.
				labelRec.Text = "  TSE Record - Available Time: [" + pTimeStart.nHour + ":" + pTimeStart.nMinute.ToString("00") + ":" + pTimeStart.nSecond.ToString("00") + "-" + pTimeStop.nHour + ":" + pTimeStop.nMinute.ToString("00") + ":" + pTimeStop.nSecond.ToString("00") + "]   " + dblDur.ToString("0.00") + " seconds (" + tm.ToString("T") + ")";

				if(checkBoxRegVirtual.Checked)
				{
					double dblOffset = 0;
					MGTIMESHIFTLib.MG_DATETIME pTime = new MGTIMESHIFTLib.MG_DATETIME();
					((MGTIMESHIFTLib.ITSESink)m_objTSESink).GetTSEVirtualSourceOffset("TSE Sample", ref dblOffset, ref pTime);
					System.DateTime tm2 = new System.DateTime();
					tm2 = tm2.AddSeconds(dblOffset);
					labelTSPos.Text = "Time: " + pTime.nHour + ":" + pTime.nMinute.ToString("00") + ":" + pTime.nSecond.ToString("00") + "  " + dblOffset.ToString("00.00") + " sec. (" + tm2.ToString("T") + ") in past";
				}

				if(m_pTSERecorder != null)
				{
					MGTIMESHIFTLib.eMGState nState = new MGTIMESHIFTLib.eMGState();
					double dblStartPos = 0, dblStopPos = 0, dblCurPos = 0;
					((MGTIMESHIFTLib.ITSERecorder)m_pTSERecorder).GetProgress(ref nState, ref dblStartPos, ref dblStopPos, ref dblCurPos);
					labelTSERec.Text = "Recorded: " + dblCurPos.ToString("0.00") + " from (" + dblStartPos.ToString("0.00") + "-" + dblStopPos.ToString("0.00") + ")";

					// A state of none means the recording has finished. This is how a
					// fixed-duration recording resets the controls without a click.
					if(nState == MGTIMESHIFTLib.eMGState.eMGSTATE_NONE)
					{
						buttonTSERec.Text = "Record";
						labelTSERec.Enabled = false;
						m_pTSERecorder = null;
					}
				}
			}catch(Exception) {}
		}

		/// <summary>
		/// Registers or removes a virtual source on the sink. The name string is the key every
		/// later offset call uses, so it must match exactly in all of them.
		/// </summary>
		private void checkBoxRegVirtual_CheckedChanged(object sender, System.EventArgs e)
		{
			try
			{
				if(checkBoxRegVirtual.Checked)
				{
                    ((MGTIMESHIFTLib.ITSESink)m_objTSESink).AddTSEVirtualSource("TSE Sample", 10);
					labelTSPos.Enabled = true;
					trackBarTSOffset.Enabled = true;
				}
				else
				{
					((MGTIMESHIFTLib.ITSESink)m_objTSESink).RemoveTSEVirtualSource("TSE Sample");
					labelTSPos.Enabled = false;
					trackBarTSOffset.Enabled = false;
				}
			}catch(Exception) {}
		}

		private void trackBarTSOffset_Scroll(object sender, System.EventArgs e)
		{
			try
			{
				if(checkBoxRegVirtual.Checked)
				{
					double dblDur = 0;
					((MGTIMESHIFTLib.ITSESink)m_objTSESink).GetRecordedDuration(ref dblDur);
					// Maps the slider to seconds back from live: the right end gives 0 and the
					// left end gives the whole recorded duration. With 120 s recorded, the
					// TrackBar default Maximum of 10 and Value 7, the result is 120*3/10 = 36 s.
					double dblOffset = dblDur * (trackBarTSOffset.Maximum - trackBarTSOffset.Value) / trackBarTSOffset.Maximum;
					((MGTIMESHIFTLib.ITSESink)m_objTSESink).SetTSEVirtualSourceOffset("TSE Sample", dblOffset);
					// Mirrors the offset into the numeric box. An offset above its 10000 maximum
					// throws here, after the sink already has the value, and the exception is
					// ignored.
					numericVirtualOffset.Value = (decimal)dblOffset;
				}
			}catch(Exception) {}
		}

		private void numericVirtualOffset_ValueChanged(object sender, System.EventArgs e)
		{
		}

		/// <summary>
		/// Applies the typed seconds-back value directly. It does nothing unless the virtual source
		/// is registered.
		/// </summary>
		private void buttonSetOffset_Click(object sender, System.EventArgs e)
		{
			try
			{
				if(checkBoxRegVirtual.Checked)
				{
					double dblOffset = (double)numericVirtualOffset.Value;
					((MGTIMESHIFTLib.ITSESink)m_objTSESink).SetTSEVirtualSourceOffset("TSE Sample", dblOffset);
				}
			}catch(Exception) {}
		}

		private void buttonTSERec_Click(object sender, System.EventArgs e)
		{
			try
			{
				// Only the time-of-day fields of the picker are copied; the other fields keep
				// their defaults. They are used only when Use Time is checked.
				MGTIMESHIFTLib.MG_DATETIME pDateTimeStart = new MGTIMESHIFTLib.MG_DATETIME();
				pDateTimeStart.nSecond = dateTimeTSEStart.Value.Second;
				pDateTimeStart.nMinute = dateTimeTSEStart.Value.Minute;
				pDateTimeStart.nHour = dateTimeTSEStart.Value.Hour;
				// A null recorder means idle, so the click starts a recording; otherwise it stops
				// the current one.
				if(m_pTSERecorder == null)
				{
					if(radioButtonASF.Checked)
					{
						if(saveFileTSERec_ASF.ShowDialog() == DialogResult.OK)
						{
							// Recompressing needs a profile. If none was chosen yet, the user is
							// asked, and cancelling aborts without recording.
							if(checkBoxRecompress.Checked && openFileProfile.FileName == "")
							{
								if(openFileProfile.ShowDialog(this) != DialogResult.OK)
									return;
							}
							// Use Time records from the picked clock time. Otherwise the offset
							// box is negated before the call, so the default 10 is passed as -10.
							// The duration box is passed as is (default 20).
							if(checkBoxUseTime.Checked)
								((MGTIMESHIFTLib.ITSESink)m_objTSESink).RecordBufferByTime(MGTIMESHIFTLib.eTimeShiftFile.eTSF_ASF, saveFileTSERec_ASF.FileName, openFileProfile.FileName, checkBoxRecompress.Checked ? 1 : 0, ref pDateTimeStart, (double)numericTSEDuration.Value, ref m_pTSERecorder);
							else
                                ((MGTIMESHIFTLib.ITSESink)m_objTSESink).RecordBuffer2(MGTIMESHIFTLib.eTimeShiftFile.eTSF_ASF, saveFileTSERec_ASF.FileName, openFileProfile.FileName, checkBoxRecompress.Checked ? 1 : 0, (double)numericTSEOffset.Value * -1, (double)numericTSEDuration.Value, ref m_pTSERecorder);
							buttonTSERec.Text = "Stop Rec";
							labelTSERec.Enabled = true;
						}
					}
					else
					{
						if(saveFileTSERec_AVI.ShowDialog() == DialogResult.OK)
						{
							// The AVI path passes an empty profile and recompress 0, since
							// recompression is only offered for ASF.
							if(checkBoxUseTime.Checked)
                                ((MGTIMESHIFTLib.ITSESink)m_objTSESink).RecordBufferByTime(MGTIMESHIFTLib.eTimeShiftFile.eTSF_AVI, saveFileTSERec_AVI.FileName, "", 0, ref pDateTimeStart, (double)numericTSEDuration.Value, ref m_pTSERecorder);
							else
                                ((MGTIMESHIFTLib.ITSESink)m_objTSESink).RecordBuffer2(MGTIMESHIFTLib.eTimeShiftFile.eTSF_AVI, saveFileTSERec_AVI.FileName, "", 0, (double)numericTSEOffset.Value * -1, (double)numericTSEDuration.Value, ref m_pTSERecorder);
							buttonTSERec.Text = "Stop Rec";
							labelTSERec.Enabled = true;
						}
					}
				}
				else
				{
					((MGTIMESHIFTLib.ITSERecorder)m_pTSERecorder).StopRecording();
					// Resets the button and label and drops the reference once StopRecording has
					// returned.
					buttonTSERec.Text = "Record";
					labelTSERec.Enabled = false;
					m_pTSERecorder = null;
				}
			}catch(Exception) {}
		}

		private void radioButtonAVI_CheckedChanged(object sender, System.EventArgs e)
		{
			// Recompression is tied to ASF output, so the box is enabled only when AVI is not
			// selected.
			checkBoxRecompress.Enabled = !radioButtonAVI.Checked;
		}

		private void radioButtonASF_Click(object sender, System.EventArgs e)
		{
			if(radioButtonASF.Checked)
			{
				checkBoxRecompress.Enabled = true;
				// Each ASF click clears the profile and asks for one immediately. Cancelling
				// leaves FileName empty, so a later recompressing Record asks again.
				openFileProfile.FileName = "";
				openFileProfile.ShowDialog(this);
			}
		}

		private void comboVidCodec_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			try
			{		
                // Index 0 is the placeholder, which clears the sink codec with an empty name. Any
                // other entry is sent by name.
                if (comboVidCodec.SelectedIndex > 0)
                {
                    string sCodec = comboVidCodec.SelectedItem.ToString();
                    if (sCodec.Contains("DMO"))
                    {
                        ((MGTIMESHIFTLib.ITSESink)m_objTSESink).SetDMOCodecProps((int)(numericRate.Value) * 1024, "");
                        numericRate.Enabled = true;
                    }
                    else
                    {
                        numericRate.Enabled = true;
                    }
                    ((MGTIMESHIFTLib.ITSESink)m_objTSESink).SetVideoCodec(comboVidCodec.SelectedItem.ToString());
                }
                else
                {
                    ((MGTIMESHIFTLib.ITSESink)m_objTSESink).SetVideoCodec("");
                }

			}
			catch(Exception)
			{
				// Reverting to index 0 re-enters this handler, which clears the sink codec.
				MessageBox.Show("Error select '" + comboVidCodec.SelectedItem.ToString() + "' video codec", "MGLiveSource TSE Demo");
				comboVidCodec.SelectedIndex = 0;
			}
		}

		/// <summary>
		/// Sends the bitrate on every change, whichever codec is selected; errors are ignored.
		/// </summary>
		private void numericRate_ValueChanged(object sender, System.EventArgs e)
		{
			try
			{
				((MGTIMESHIFTLib.ITSESink)m_objTSESink).SetDMOCodecProps((int)(numericRate.Value) * 1024, "");
			}catch(Exception) {}
		}

		/// <summary>
		/// The codec's settings dialog is owned by this window's handle. On failure, the selection
		/// reverts to the placeholder, which clears the codec.
		/// </summary>
		private void buttonProps_Click(object sender, System.EventArgs e)
		{
			try
			{
				((MGTIMESHIFTLib.ITSESink)m_objTSESink).ShowVideoCodecProps(this.Handle.ToInt32());
			}
			catch(Exception ex)
			{
				MessageBox.Show("Error show '" + comboVidCodec.SelectedItem.ToString() + "' codec props:\n" + ex.ToString(), "MGLiveSource TSE Demo");
				comboVidCodec.SelectedIndex = 0;
			}
		}

		private void checkBoxUseMotion_CheckedChanged(object sender, System.EventArgs e)
		{

		}

		private void m_objMLDetector_OnChangeDetect(double dblTime, int nDiffBlocks, int nDiffBlocksSlow)
		{
			labelMotion.Text = "  Detect Motion    Time:  " + dblTime.ToString("0.00") + "  Diff Blocks: " + nDiffBlocks  + "  Slow Diff Blocks: " + nDiffBlocksSlow;
			labelMotion.SendToBack();
			labelMotion.Visible = true;
			labelMotion.BringToFront();
			timerMotion.Enabled = true;
			if(checkBoxUseMotion.Checked)
			{
				if(m_pTSERecorder != null)
				{
					((MGTIMESHIFTLib.ITSERecorder)m_pTSERecorder).UpdateStopPos((double)numericTSEDuration.Value);
				}
				else
				{
					System.DateTime dt = System.DateTime.Now;	
					string sFileName = "Motion_Detect_" + dt.ToString("s");
					sFileName = sFileName.Replace(":", ".");

					if(radioButtonASF.Checked)
					{
						sFileName += ".asf";
                        ((MGTIMESHIFTLib.ITSESink)m_objTSESink).RecordBuffer2(MGTIMESHIFTLib.eTimeShiftFile.eTSF_ASF, sFileName, openFileProfile.FileName, checkBoxRecompress.Checked ? 1 : 0, (double)numericTSEOffset.Value, (double)numericTSEDuration.Value, ref m_pTSERecorder);
						buttonTSERec.Text = "Stop Rec";
						labelTSERec.Enabled = true;
					}
					else
					{
						sFileName += ".avi";
                        ((MGTIMESHIFTLib.ITSESink)m_objTSESink).RecordBuffer2(MGTIMESHIFTLib.eTimeShiftFile.eTSF_AVI, sFileName, "", 0, (double)numericTSEOffset.Value, (double)numericTSEDuration.Value, ref m_pTSERecorder);
						buttonTSERec.Text = "Stop Rec";
						labelTSERec.Enabled = true;
					}
				}
			}
		}

		/// <summary>
		/// The start picker and the offset box are mutually exclusive, matching the two recording
		/// calls that buttonTSERec_Click chooses between.
		/// </summary>
		private void checkBoxUseTime_CheckedChanged(object sender, System.EventArgs e)
		{
			dateTimeTSEStart.Enabled = checkBoxUseTime.Checked;
			numericTSEOffset.Enabled = !checkBoxUseTime.Checked;
		}

		/// <summary>
		/// Toggles the form width between the preview-only layout and one that includes the CG
		/// column. Collapsed is 208+720+10 = 938 and expanded is 934+265+10 = 1209; a width above
		/// 1199 counts as expanded.
		/// </summary>
		private void buttonCG_Click(object sender, EventArgs e)
		{
            if (m_objMLCharGen != null)
            {
                if (Width > panelTemplate.Location.X + panelTemplate.Width)
                {
                    Width = panelPreview.Location.X + panelPreview.Width + 10;
                    string sText = buttonCG.Text;
                    // The arrows in the caption are swapped to show which way the next click
                    // resizes.
                    sText = sText.Replace("<<", ">>");
                    buttonCG.Text = sText;
                }
                else
                {
                    Width = panelTemplate.Location.X + panelTemplate.Width + 10;
                    string sText = buttonCG.Text;
                    sText = sText.Replace(">>", "<<");
                    buttonCG.Text = sText;  
                }
                Point ptLoc = buttonCG.Location;
                // The button is moved to stay 10 pixels from the new right edge.
                ptLoc.X = Width - 10 - buttonCG.Width;
                buttonCG.Location = ptLoc;
            }
		}

        /// <summary>
        /// Lists only template files whose names contain "Demo" (case-sensitive), then appends
        /// "&lt;Browse&gt;". The list is therefore never empty afterwards, and m_sDemoPath is
        /// always set. A missing folder makes GetFiles throw to the caller.
        /// </summary>
        private void FillFileLists(string _sPath)
        {
            comboBoxCGDemoFile.Items.Clear();
            System.IO.DirectoryInfo di = new System.IO.DirectoryInfo(_sPath);
            System.IO.FileInfo[] fi = di.GetFiles("*.ml-cgc");
            foreach (System.IO.FileInfo file in fi)
            {
                if (file.Name.IndexOf("Demo") < 0)
                    continue;
                comboBoxCGDemoFile.Items.Add(file.Name);
            }
            comboBoxCGDemoFile.Items.Add("<Browse>");
            if (comboBoxCGDemoFile.Items.Count > 0)
            {
                comboBoxCGDemoFile.SelectedIndex = 0;
                m_sDemoPath = _sPath;
            }
        }

        /// <summary>
        /// Reads demo mode and the template folder from the registry. A missing key gives null and
        /// a missing value gives the default, so both cases fall back through ??.
        /// </summary>
        private void UpdateDemoMode()
        {
            int nDemoMode = (int)(Registry.GetValue("HKEY_CURRENT_USER\\Software\\AlnoDex\\MLCharGen", "DemoMode", 0) ?? 0);
            // Equivalent to nDemoMode > 0. Setting Checked raises checkBoxCGDemo_CheckedChanged,
            // but that handler acts only when the box has focus, so nothing is written back during
            // load.
            checkBoxCGDemo.Checked = (nDemoMode > 0) != false;

            string sPath = (string)(Registry.GetValue("HKEY_CURRENT_USER\\Software\\AlnoDex\\MLCharGen", "DemoPath", "") ?? "");
            if (sPath != "")
            {
                FillFileLists(sPath);
            }

            // The template panel is usable only outside demo mode and with a file list. Because
            // FillFileLists always adds "<Browse>", an empty list means no folder was stored.
            if (checkBoxCGDemo.Checked || comboBoxCGDemoFile.Items.Count == 0)
            {
                panelTemplate.Enabled = false;
            }
            else
            {
                panelTemplate.Enabled = true;
            }
            buttonCGConfig.Enabled = !checkBoxCGDemo.Checked;
            buttonCGShowPP.Enabled = !checkBoxCGDemo.Checked;
        }

        private void UpdateCheckState()
        {
            checkBoxCGLogo_CheckedChanged(null, null);
            checkBoxCGTitle_CheckedChanged(null, null);
            checkBoxCGStocks_CheckedChanged(null, null);
            checkBoxCGNews_CheckedChanged(null, null);
        }

        /// <summary>
        /// Disables every composition control, then re-enables each one whose exact name exists in
        /// the loaded set. If the listing throws partway through, the controls not yet matched stay
        /// disabled.
        /// </summary>
        private void UpdateCompositions()
        {
            try
            {
                checkBoxCGLogo.Enabled = false;
                checkBoxCGTitle.Enabled = false;
                checkBoxCGStocks.Enabled = false;
                checkBoxCGNews.Enabled = false;
                buttonCGShowBanner.Enabled = false;
                int nCount = 0;
                m_objMLCharGen.CompositionsGetCount(out nCount);
                for (int i = 0; i < nCount; i++)
                {
                    string sName, sDescription;
                    m_objMLCharGen.CompositionsGetByIndex(i, out sName, out sDescription);
                    if (sName == "logo")
                        checkBoxCGLogo.Enabled = true;
                    if (sName == "title")
                        checkBoxCGTitle.Enabled = true;
                    if (sName == "news")
                        checkBoxCGNews.Enabled = true;
                    if (sName == "stocks-n-weather")
                        checkBoxCGStocks.Enabled = true;
                    if (sName == "banner")
                        buttonCGShowBanner.Enabled = true;
                }
            }
            catch (Exception) { }
        }

        private void buttonCGShowPP_Click(object sender, EventArgs e)
        {
            try
            {
                m_objMLCharGen.ShowPropertiesPage(this.Handle.ToInt32());
            }
            catch (Exception) { }
        }

        private void checkBoxCGDemo_CheckedChanged(object sender, EventArgs e)
        {
            // Focused is true only for a user click, so programmatic changes from UpdateDemoMode
            // never rewrite the registry.
            if (checkBoxCGDemo.Focused)
            {
                Registry.SetValue("HKEY_CURRENT_USER\\Software\\AlnoDex\\MLCharGen", "DemoMode", checkBoxCGDemo.Checked ? 1 : 0);
                if (checkBoxCGDemo.Checked || comboBoxCGDemoFile.Items.Count == 0)
                {
                    panelTemplate.Enabled = false;
                }
                else
                {
                    panelTemplate.Enabled = true;
                }
                buttonCGConfig.Enabled = !checkBoxCGDemo.Checked;
                buttonCGShowPP.Enabled = !checkBoxCGDemo.Checked;
                // The panel states update now, but the stored mode is only read at start-up.
                MessageBox.Show("You need restart sample for changes to have effects", "AlnoDex Live Source Demo");
            }
        }

        private void buttonCGLoad_Click(object sender, EventArgs e)
        {
            string sFilePath = "";
            // The last entry is "<Browse>", so any other selection names a file in m_sDemoPath.
            if (comboBoxCGDemoFile.SelectedIndex != comboBoxCGDemoFile.Items.Count - 1)
            {
                sFilePath = m_sDemoPath + "\\" + comboBoxCGDemoFile.SelectedItem;
            }
            else
            {
                OpenFileDialog dlg = new OpenFileDialog();
                dlg.Filter = "AlnoDex CG Config File (*.ml-cgc)|*.ml-cgc;*.ml-cgs";
                if (dlg.ShowDialog(this) == DialogResult.OK)
                {
                    sFilePath = dlg.FileName;
                }
            }

            // An empty path means the browse dialog was cancelled, so nothing is loaded.
            if (sFilePath != "")
            {
                try
                {
                    // After loading, the control states are refreshed and each check box is
                    // replayed. This makes the generator match the boxes; the logo box starts
                    // checked, so the logo is shown right after a load.
                    m_objMLCharGen.CompositionsLoadAll(sFilePath, 0);
                    UpdateCompositions();
                    checkBoxCGLogo_CheckedChanged(sender, e);
                    checkBoxCGTitle_CheckedChanged(sender, e);
                    checkBoxCGStocks_CheckedChanged(sender, e);
                    checkBoxCGNews_CheckedChanged(sender, e);
                    // The secondary panel shares the generator, so its lists are refreshed from
                    // the new set as well.
                    m_formCG.UpdateList();
                    m_formCG.UpdateCompositionsList();
                }
                catch (Exception ex)
                {
                    MessageBox.Show("Error load configuration file:" + ex.ToString(), "AlnoDex CG Demo");
                }
            }
        }

        /// <summary>
        /// Shows or hides the logo with the same call. The delay is negated when the box is
        /// unchecked: the default 0.5 s gives 0.5 when checked and -0.5 when unchecked. A failing
        /// call disables the box.
        /// </summary>
        private void checkBoxCGLogo_CheckedChanged(object sender, EventArgs e)
        {
            try
            {
                double dblDelay = (double)numericEnterTime.Value;
                if (!checkBoxCGLogo.Checked)
                    dblDelay *= -1;
                m_objMLCharGen.CompositionsDisplay("logo", "", dblDelay, 0, (double)numericEnterTime.Value);
            }
            catch (Exception)
            {
                checkBoxCGLogo.Enabled = false;
            }
        }

        /// <summary>
        /// Same show/hide scheme as the logo, with the title text as a parameter. Empty text sends
        /// no parameter; "Hello" becomes title::text='Hello'.
        /// </summary>
        private void checkBoxCGTitle_CheckedChanged(object sender, EventArgs e)
        {
            try
            {
                double dblDelay = (double)numericEnterTime.Value;
                if (!checkBoxCGTitle.Checked)
                    dblDelay *= -1;
                string sParam = textBoxTitle.Text;
                if (sParam != "")
                    sParam = "title::text='" + sParam + "'";
                m_objMLCharGen.CompositionsDisplay("title", sParam, dblDelay, 0, (double)numericEnterTime.Value);
            }
            catch (Exception)
            {
                checkBoxCGTitle.Enabled = false;
            }
        }

        /// <summary>
        /// Same show/hide scheme as the logo, for the stocks-and-weather composition.
        /// </summary>
        private void checkBoxCGStocks_CheckedChanged(object sender, EventArgs e)
        {
            try
            {
                double dblDelay = (double)numericEnterTime.Value;
                if (!checkBoxCGStocks.Checked)
                    dblDelay *= -1;
                m_objMLCharGen.CompositionsDisplay("stocks-n-weather", "", dblDelay, 0, (double)numericEnterTime.Value);
            }
            catch (Exception)
            {
                checkBoxCGStocks.Enabled = false;
            }
        }

        /// <summary>
        /// Same show/hide scheme as the logo, for the news composition.
        /// </summary>
        private void checkBoxCGNews_CheckedChanged(object sender, EventArgs e)
        {
            try
            {
                double dblDelay = (double)numericEnterTime.Value;
                if (!checkBoxCGNews.Checked)
                    dblDelay *= -1;
                m_objMLCharGen.CompositionsDisplay("news", "", dblDelay, 0, (double)numericEnterTime.Value);
            }
            catch (Exception)
            {
                checkBoxCGNews.Enabled = false;
            }
        }

        /// <summary>
        /// Shows the banner for numericShowTime seconds (default 10), using a positive delay. Line
        /// breaks become "&lt;br/&gt;": "A\r\nB" first becomes "A\r&lt;br/&gt;B", then
        /// "A&lt;br/&gt;B". Tabs become "&lt;tab/&gt;".
        /// </summary>
        private void buttonCGShowBanner_Click(object sender, EventArgs e)
        {
            try
            {
                string sContent = textBoxBannerContent.Text;
                sContent = sContent.Replace("\n", "<br/>");
                sContent = sContent.Replace("\r", "");
                sContent = sContent.Replace("\t", "<tab/>");
                string sParam = "banner-title::text='" + textBoxBannerTitle.Text + "' banner-content::text='" + sContent + "'";
                m_objMLCharGen.CompositionsDisplay("banner", sParam, (double)numericEnterTime.Value, (double)numericShowTime.Value, (double)numericEnterTime.Value);
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Resends the title with the current check box state, so a hidden title stays hidden while
        /// its text changes.
        /// </summary>
        private void buttonCGChangeTitle_Click(object sender, EventArgs e)
        {
            checkBoxCGTitle_CheckedChanged(sender, e);
        }

        /// <summary>
        /// Points the weather part of the stocks-and-weather composition at a chosen text file. The
        /// stocks check box decides show or hide, and a failure disables that box.
        /// </summary>
        private void buttonCGBrowseWeather_Click(object sender, EventArgs e)
        {
            OpenFileDialog dlg = new OpenFileDialog();
            dlg.InitialDirectory = m_sDemoPath;
            dlg.Filter = "Text Files (*.txt)|*.txt";
            if (dlg.ShowDialog(this) == DialogResult.OK)
            {
                try
                {
                    double dblDelay = (double)numericEnterTime.Value;
                    if (!checkBoxCGStocks.Checked)
                        dblDelay *= -1;
                    string sParam = "weather::content='" + dlg.FileName + "'";
                    m_objMLCharGen.CompositionsDisplay("stocks-n-weather", sParam, dblDelay, 0, (double)numericEnterTime.Value);
                }
                catch (Exception)
                {
                    checkBoxCGStocks.Enabled = false;
                }
            }
        }

        /// <summary>
        /// Same as the weather browse, but sets the stocks content of the same composition.
        /// </summary>
        private void buttonCGBrowseStocks_Click(object sender, EventArgs e)
        {
            OpenFileDialog dlg = new OpenFileDialog();
            dlg.InitialDirectory = m_sDemoPath;
            dlg.Filter = "Text Files (*.txt)|*.txt";
            if (dlg.ShowDialog(this) == DialogResult.OK)
            {
                try
                {
                    double dblDelay = (double)numericEnterTime.Value;
                    if (!checkBoxCGStocks.Checked)
                        dblDelay *= -1;
                    string sParam = "stocks::content='" + dlg.FileName + "'";
                    m_objMLCharGen.CompositionsDisplay("stocks-n-weather", sParam, dblDelay, 0, (double)numericEnterTime.Value);
                }
                catch (Exception)
                {
                    checkBoxCGStocks.Enabled = false;
                }
            }
        }

        /// <summary>
        /// Points the news composition at a chosen text file. The news check box decides show or
        /// hide, and a failure disables that box.
        /// </summary>
        private void buttonCGBrowseNews_Click(object sender, EventArgs e)
        {
            OpenFileDialog dlg = new OpenFileDialog();
            dlg.InitialDirectory = m_sDemoPath;
            dlg.Filter = "Text Files (*.txt)|*.txt";
            if (dlg.ShowDialog(this) == DialogResult.OK)
            {
                try
                {
                    double dblDelay = (double)numericEnterTime.Value;
                    if (!checkBoxCGNews.Checked)
                        dblDelay *= -1;
                    string sParam = "news::content='" + dlg.FileName + "'";
                    m_objMLCharGen.CompositionsDisplay("news", sParam, dblDelay, 0, (double)numericEnterTime.Value);
                }
                catch (Exception)
                {
                    checkBoxCGNews.Enabled = false;
                }
            }
        }

        /// <summary>
        /// Hiding before Show(this) lets an already open panel be shown again with this form as
        /// owner. Its lists are then refreshed from the generator's current state.
        /// </summary>
        private void buttonCGConfig_Click(object sender, EventArgs e)
        {
            m_formCG.m_pMLCharGen = m_objMLCharGen;
            m_formCG.Hide();
            m_formCG.Show(this);
            m_formCG.UpdateList();
            m_formCG.UpdateCompositionsList();
        }
	}
}

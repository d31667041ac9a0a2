/*
 * Drives a live audio/video source object and hangs network streaming, file capture and overlay
 * control off it. Device, format and input-line lists are read from m_objMGLiveSource. The Init
 * button writes the chosen values back, then Init and Start run. Only after that is the source
 * passed into the Init call of the WMV sink and of the DV, AVI, ASF or MGCap capture objects, so
 * those sinks need a started source. Two timers poll the source for audio levels and quality
 * figures. The overlay panel calls m_objMLCharGen by composition name, and its demo settings are
 * kept under a per-user registry key.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using System.Drawing.Imaging;
using Microsoft.Win32;
using System.IO;
using MGLIVESOURCELib;
using MLCAPTUREASFLib;
using AVICAPTURELib;
using DVCAPTURELib;
using MGTIMESHIFTLib;
using MGCAPTURELib;
using MLGRABBERLib;
using MLCHARGENLib;

namespace MGLiveSourceDemo
{
	/// <summary>
	/// Summary description for Form1.
	/// </summary>
	public partial class Form1 : System.Windows.Forms.Form
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;
		/// <summary>
		/// Frees a GDI object handle; buttonBitmap_Click uses it to release the bitmap handle that
		/// CaptureVideoFrame returns.
		/// </summary>
		[DllImport("gdi32.dll")]
		public static extern bool DeleteObject(IntPtr hObject);

		// MLLive source object
		private CoMGLiveSourceClass						m_objMGLiveSource = null;
		/// <summary>
		/// Sink used only for network broadcasting; InitASFCapture and buttonStart_Click close it
		/// and re-initialise it against the live source.
		/// </summary>
		private CoMLCaptureASFClass						m_objWMVSink = null;
		/// <summary>
		/// Same class as m_objWMVSink but a separate instance, used only for file capture when the
		/// ASF option is checked.
		/// </summary>
		private CoMLCaptureASFClass						m_objASFCapture = null;
		/// <summary>
		/// File capture object for the AVI option; it is re-initialised against the live source
		/// when the option is chosen and again on each start.
		/// </summary>
		private CoAVICaptureClass						m_objAVICapture = null;
		/// <summary>
		/// File capture object for the DV option; OptionDV_CheckedChanged fills its codec list only
		/// while this is non-null.
		/// </summary>
		private CoDVFileCaptureClass					m_objDVCapture = null;
		private CoTSESinkClass							m_objTSECapture = null;
		/// <summary>
		/// Capture object for the MGCap option; it is initialised when the option is checked, and
		/// StartCapture then only sets the file name, relying on that earlier Init.
		/// </summary>
		private CoMGCaptureClass						m_objMGCapture = null;
		/// <summary>
		/// Sample callbacks for video and audio report into labelVidGrabber and labelAudGrabber
		/// through the OnSampleData handlers below.
		/// </summary>
		private CoMLGrabberClass						m_objVidGrabber = null;
		private CoMLGrabberClass						m_objAudGrabber = null;

		/// <summary>
		/// Its m_vidProps member is shared state: comboFormatVid_SelectedIndexChanged fills it from
		/// the device and edits it in the dialog, and buttonInit_Click passes it to SetCustomFormat
		/// when "&lt;Custom Format&gt;" is selected.
		/// </summary>
		private FormFormat									m_formFormat = null;
		/// <summary>
		/// Overlay object that every template checkbox and button calls through
		/// CompositionsDisplay; buttonCGConfig_Click also hands it to m_formCG.
		/// </summary>
		private CoMLCharGenClass						m_objMLCharGen = null;

		/// <summary>
		/// Secondary window whose UpdateList and UpdateCompositionsList are called after a template
		/// load or when the config panel is opened.
		/// </summary>
		private FormCG											m_formCG = null;

		// CG CFG demo path
		private string												m_sDemoPath = null;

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
		protected override void Dispose( bool disposing )
		{
			// Only managed designer components are disposed here; the COM objects are stopped and
			// closed in Form1_FormClosed instead.
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		private System.Windows.Forms.ComboBox comboInput;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.ComboBox comboFormatVid;
		private System.Windows.Forms.GroupBox groupBoxDevice;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.ComboBox comboVidDevice;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.ComboBox comboAudDevice;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Panel panelPreview;
		private System.Windows.Forms.Button buttonClose;
		private System.Windows.Forms.Button buttonInit;
		private System.Windows.Forms.GroupBox groupBoxNetwork;
		private System.Windows.Forms.Label label6;
		private System.Windows.Forms.Label label8;
		/// <summary>
		/// Value is in Kb/sec; buttonStart_Click multiplies it by 1024 and InitASFCapture divides
		/// the stored bitrate by 1024 to show it.
		/// </summary>
		private System.Windows.Forms.NumericUpDown numericBitrate;
		private System.Windows.Forms.Label label7;
		private System.Windows.Forms.ComboBox comboVidCodec;
		private System.Windows.Forms.Label label9;
		private System.Windows.Forms.ComboBox comboAudCodec;
		private System.Windows.Forms.ComboBox comboAudFormat;
		private System.Windows.Forms.CheckBox checkBoxHTTP;
		private System.Windows.Forms.Label label11;
		private System.Windows.Forms.TextBox textServerURL;
		private System.Windows.Forms.Button buttonStart;
		private System.Windows.Forms.Button buttonStop;
		private System.Windows.Forms.Label labelRec;
		private System.Windows.Forms.CheckBox checkBoxMMS;
		/// <summary>
		/// HTTP port handed to PUBLISH_PROPS.nHTTPPort; the designer limits it to 0..65535 with a
		/// default of 8080.
		/// </summary>
		private System.Windows.Forms.NumericUpDown numericPort;
		private System.Windows.Forms.Button buttonCG;
		private System.Windows.Forms.ColorDialog colorDialogKey;
		private System.Windows.Forms.OpenFileDialog openFileImage;
		private System.Windows.Forms.FontDialog fontDialogText;
		private System.Windows.Forms.ColorDialog colorDialogText;
		private System.Windows.Forms.Label label10;
		private System.Windows.Forms.Label label13;
		private System.Windows.Forms.ComboBox comboFormatAud;
		private System.Windows.Forms.Button buttonBitmap;
		private System.Windows.Forms.CheckBox checkKeepAspect;
		private System.Windows.Forms.CheckBox checkBoxAudio;
		private System.Windows.Forms.Label label12;
		private System.Windows.Forms.Panel panelAudio;
		/// <summary>
		/// Both gain sliders run from -60 to 30, and their Value goes unchanged to SetAudioGain for
		/// channel 1 (right) or 0 (left).
		/// </summary>
		private System.Windows.Forms.TrackBar trackBarRight;
		private System.Windows.Forms.Label label14;
		private System.Windows.Forms.TrackBar trackBarLeft;
		/// <summary>
		/// Enabled by InitLiveSource and CloseDevice; each tick resizes the two level labels from
		/// GetAudioLevel.
		/// </summary>
		private System.Windows.Forms.Timer timerVU;
		private System.Windows.Forms.Label labelLevelRight;
		/// <summary>
		/// Acts as a bar meter: timerVU_Tick sets its Width from the left channel level.
		/// </summary>
		private System.Windows.Forms.Label labelLevelLeft;
		private System.Windows.Forms.CheckBox checkBoxVideo;
		private System.Windows.Forms.SaveFileDialog saveFileWMV;
		/// <summary>
		/// Disabled while the source is running and re-enabled by CloseDevice, so registration can
		/// only change while the source is closed.
		/// </summary>
		private System.Windows.Forms.CheckBox checkRegisterVSources;
    private System.Windows.Forms.ComboBox comboAudDevice2;
    private System.Windows.Forms.ComboBox comboAudDevice3;
    private System.Windows.Forms.CheckBox checkBoxMutual;
    private System.Windows.Forms.CheckBox checkBoxProfile;
    private System.Windows.Forms.OpenFileDialog openFilePRX;
    private System.Windows.Forms.Button buttonSwitch;
    private System.Windows.Forms.Button buttonSave;
    private System.Windows.Forms.SaveFileDialog saveFileLive;
    private System.Windows.Forms.Button buttonLoad;
    private System.Windows.Forms.OpenFileDialog openFileLive;
    private System.Windows.Forms.Label labelAudQ;
    private System.Windows.Forms.Label labelVidQ;
    /// <summary>
    /// Enabled at design time with a 33 ms interval, so it polls quality even before Init; failures
    /// only change the label text.
    /// </summary>
    private System.Windows.Forms.Timer timerQuality;
    private System.Windows.Forms.Panel panel3;
    private System.Windows.Forms.Label label15;
    private System.Windows.Forms.Button buttonCGConfig;
    private System.Windows.Forms.Button buttonCGShowPP;
    private System.Windows.Forms.CheckBox checkBoxCGDemo;
    private System.Windows.Forms.Panel panelTemplate;
    private System.Windows.Forms.Label labelWarn;
    private System.Windows.Forms.Button buttonCGLoad;
    private System.Windows.Forms.Label label16;
    private System.Windows.Forms.NumericUpDown numericEnterTime;
    private System.Windows.Forms.Label label17;
    private System.Windows.Forms.Label label18;
    private System.Windows.Forms.NumericUpDown numericShowTime;
    private System.Windows.Forms.Label label19;
    private System.Windows.Forms.Button buttonCGShowBanner;
    private System.Windows.Forms.TextBox textBoxBannerContent;
    private System.Windows.Forms.Label label20;
    private System.Windows.Forms.TextBox textBoxBannerTitle;
    private System.Windows.Forms.Label label21;
    private System.Windows.Forms.Label label22;
    private System.Windows.Forms.Button buttonCGBrowseNews;
    private System.Windows.Forms.CheckBox checkBoxCGNews;
    private System.Windows.Forms.Button buttonCGBrowseStocks;
    private System.Windows.Forms.Button buttonCGBrowseWeather;
    private System.Windows.Forms.CheckBox checkBoxCGStocks;
    private System.Windows.Forms.Button buttonCGChangeTitle;
    private System.Windows.Forms.TextBox textBoxTitle;
    private System.Windows.Forms.CheckBox checkBoxCGTitle;
    private System.Windows.Forms.CheckBox checkBoxCGLogo;
    private System.Windows.Forms.Panel panel2;
    private System.Windows.Forms.Label label23;
    private System.Windows.Forms.Label label24;
    /// <summary>
    /// FillFileLists always adds "&lt;Browse&gt;" as the last item, and buttonCGLoad_Click treats
    /// the last index as the browse choice.
    /// </summary>
    private System.Windows.Forms.ComboBox comboBoxCGDemoFile;
    private System.Windows.Forms.Label label25;
    private System.Windows.Forms.Label labelVidGrabber;
    private System.Windows.Forms.Label labelAudGrabber;
    private System.Windows.Forms.GroupBox groupBoxCapture;
    /// <summary>
    /// Its CheckedChanged handler is OptionMpeg_CheckedChanged, which fills the MGCap format and
    /// codec lists.
    /// </summary>
    private System.Windows.Forms.RadioButton OptionMg;
    private System.Windows.Forms.RadioButton OptionAVI;
    private System.Windows.Forms.RadioButton OptionASF;
    private System.Windows.Forms.RadioButton OptionDV;
    private System.Windows.Forms.ComboBox comboVidCodecCap;
    private System.Windows.Forms.ComboBox comboAudCodecCap;
    private System.Windows.Forms.ComboBox comboAudFormatCap;
    private System.Windows.Forms.Label label26;
    private System.Windows.Forms.NumericUpDown numericRateCap;
    private System.Windows.Forms.Label label27;
    private System.Windows.Forms.Label label28;
    private System.Windows.Forms.Label label29;
    private System.Windows.Forms.Button buttonSwitchCap;
    private System.Windows.Forms.Button buttonStopCap;
    private System.Windows.Forms.Button buttonStartCap;
    private System.Windows.Forms.Label labelCapturing;
    private System.Windows.Forms.Button buttonMuxProps;
    private System.Windows.Forms.Button buttonAProps;
    private System.Windows.Forms.Button buttonVProps;
    private System.Windows.Forms.Label label30;
    private System.Windows.Forms.ComboBox comboBoxCapFormat;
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
      this.groupBoxDevice = new System.Windows.Forms.GroupBox();
      this.buttonLoad = new System.Windows.Forms.Button();
      this.buttonSave = new System.Windows.Forms.Button();
      this.comboAudDevice3 = new System.Windows.Forms.ComboBox();
      this.comboAudDevice2 = new System.Windows.Forms.ComboBox();
      this.checkRegisterVSources = new System.Windows.Forms.CheckBox();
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
      this.labelCapturing = new System.Windows.Forms.Label();
      this.labelRec = new System.Windows.Forms.Label();
      this.groupBoxNetwork = new System.Windows.Forms.GroupBox();
      this.comboVidCodec = new System.Windows.Forms.ComboBox();
      this.checkBoxProfile = new System.Windows.Forms.CheckBox();
      this.comboAudCodec = new System.Windows.Forms.ComboBox();
      this.checkBoxMutual = new System.Windows.Forms.CheckBox();
      this.numericPort = new System.Windows.Forms.NumericUpDown();
      this.textServerURL = new System.Windows.Forms.TextBox();
      this.label11 = new System.Windows.Forms.Label();
      this.checkBoxMMS = new System.Windows.Forms.CheckBox();
      this.label10 = new System.Windows.Forms.Label();
      this.checkBoxHTTP = new System.Windows.Forms.CheckBox();
      this.buttonSwitch = new System.Windows.Forms.Button();
      this.comboAudFormat = new System.Windows.Forms.ComboBox();
      this.label8 = new System.Windows.Forms.Label();
      this.numericBitrate = new System.Windows.Forms.NumericUpDown();
      this.buttonStop = new System.Windows.Forms.Button();
      this.label7 = new System.Windows.Forms.Label();
      this.label6 = new System.Windows.Forms.Label();
      this.buttonStart = new System.Windows.Forms.Button();
      this.label9 = new System.Windows.Forms.Label();
      this.buttonCG = new System.Windows.Forms.Button();
      this.colorDialogKey = new System.Windows.Forms.ColorDialog();
      this.openFileImage = new System.Windows.Forms.OpenFileDialog();
      this.fontDialogText = new System.Windows.Forms.FontDialog();
      this.colorDialogText = new System.Windows.Forms.ColorDialog();
      this.buttonBitmap = new System.Windows.Forms.Button();
      this.checkKeepAspect = new System.Windows.Forms.CheckBox();
      this.checkBoxAudio = new System.Windows.Forms.CheckBox();
      this.label12 = new System.Windows.Forms.Label();
      this.panelAudio = new System.Windows.Forms.Panel();
      this.labelLevelRight = new System.Windows.Forms.Label();
      this.trackBarRight = new System.Windows.Forms.TrackBar();
      this.label14 = new System.Windows.Forms.Label();
      this.labelLevelLeft = new System.Windows.Forms.Label();
      this.trackBarLeft = new System.Windows.Forms.TrackBar();
      this.timerVU = new System.Windows.Forms.Timer(this.components);
      this.checkBoxVideo = new System.Windows.Forms.CheckBox();
      this.saveFileWMV = new System.Windows.Forms.SaveFileDialog();
      this.openFilePRX = new System.Windows.Forms.OpenFileDialog();
      this.saveFileLive = new System.Windows.Forms.SaveFileDialog();
      this.openFileLive = new System.Windows.Forms.OpenFileDialog();
      this.labelAudQ = new System.Windows.Forms.Label();
      this.labelVidQ = new System.Windows.Forms.Label();
      this.timerQuality = new System.Windows.Forms.Timer(this.components);
      this.panel3 = new System.Windows.Forms.Panel();
      this.label15 = new System.Windows.Forms.Label();
      this.buttonCGConfig = new System.Windows.Forms.Button();
      this.buttonCGShowPP = new System.Windows.Forms.Button();
      this.checkBoxCGDemo = new System.Windows.Forms.CheckBox();
      this.panelTemplate = new System.Windows.Forms.Panel();
      this.labelWarn = new System.Windows.Forms.Label();
      this.buttonCGLoad = new System.Windows.Forms.Button();
      this.label16 = new System.Windows.Forms.Label();
      this.numericEnterTime = new System.Windows.Forms.NumericUpDown();
      this.label17 = new System.Windows.Forms.Label();
      this.label18 = new System.Windows.Forms.Label();
      this.numericShowTime = new System.Windows.Forms.NumericUpDown();
      this.label19 = new System.Windows.Forms.Label();
      this.buttonCGShowBanner = new System.Windows.Forms.Button();
      this.textBoxBannerContent = new System.Windows.Forms.TextBox();
      this.label20 = new System.Windows.Forms.Label();
      this.textBoxBannerTitle = new System.Windows.Forms.TextBox();
      this.label21 = new System.Windows.Forms.Label();
      this.label22 = new System.Windows.Forms.Label();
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
      this.label23 = new System.Windows.Forms.Label();
      this.label24 = new System.Windows.Forms.Label();
      this.comboBoxCGDemoFile = new System.Windows.Forms.ComboBox();
      this.label25 = new System.Windows.Forms.Label();
      this.labelVidGrabber = new System.Windows.Forms.Label();
      this.labelAudGrabber = new System.Windows.Forms.Label();
      this.groupBoxCapture = new System.Windows.Forms.GroupBox();
      this.buttonAProps = new System.Windows.Forms.Button();
      this.buttonVProps = new System.Windows.Forms.Button();
      this.label30 = new System.Windows.Forms.Label();
      this.comboBoxCapFormat = new System.Windows.Forms.ComboBox();
      this.buttonMuxProps = new System.Windows.Forms.Button();
      this.buttonSwitchCap = new System.Windows.Forms.Button();
      this.buttonStopCap = new System.Windows.Forms.Button();
      this.buttonStartCap = new System.Windows.Forms.Button();
      this.comboVidCodecCap = new System.Windows.Forms.ComboBox();
      this.comboAudCodecCap = new System.Windows.Forms.ComboBox();
      this.comboAudFormatCap = new System.Windows.Forms.ComboBox();
      this.label26 = new System.Windows.Forms.Label();
      this.numericRateCap = new System.Windows.Forms.NumericUpDown();
      this.label27 = new System.Windows.Forms.Label();
      this.label28 = new System.Windows.Forms.Label();
      this.label29 = new System.Windows.Forms.Label();
      this.OptionMg = new System.Windows.Forms.RadioButton();
      this.OptionAVI = new System.Windows.Forms.RadioButton();
      this.OptionASF = new System.Windows.Forms.RadioButton();
      this.OptionDV = new System.Windows.Forms.RadioButton();
      this.groupBoxDevice.SuspendLayout();
      this.panelPreview.SuspendLayout();
      this.groupBoxNetwork.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.numericPort)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.numericBitrate)).BeginInit();
      this.panelAudio.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.trackBarRight)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.trackBarLeft)).BeginInit();
      this.panel3.SuspendLayout();
      this.panelTemplate.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.numericEnterTime)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.numericShowTime)).BeginInit();
      this.panel2.SuspendLayout();
      this.groupBoxCapture.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.numericRateCap)).BeginInit();
      this.SuspendLayout();
      // 
      // comboInput
      // 
      this.comboInput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
      this.comboInput.Enabled = false;
      this.comboInput.Location = new System.Drawing.Point(7, 122);
      this.comboInput.Name = "comboInput";
      this.comboInput.Size = new System.Drawing.Size(178, 21);
      this.comboInput.TabIndex = 16;
      this.comboInput.SelectedIndexChanged += new System.EventHandler(this.comboInput_SelectedIndexChanged);
      // 
      // label3
      // 
      this.label3.Location = new System.Drawing.Point(7, 58);
      this.label3.Name = "label3";
      this.label3.Size = new System.Drawing.Size(100, 16);
      this.label3.TabIndex = 21;
      this.label3.Text = "Video Format:";
      // 
      // comboFormatVid
      // 
      this.comboFormatVid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
      this.comboFormatVid.Enabled = false;
      this.comboFormatVid.Location = new System.Drawing.Point(7, 74);
      this.comboFormatVid.Name = "comboFormatVid";
      this.comboFormatVid.Size = new System.Drawing.Size(178, 21);
      this.comboFormatVid.TabIndex = 20;
      this.comboFormatVid.SelectedIndexChanged += new System.EventHandler(this.comboFormatVid_SelectedIndexChanged);
      // 
      // groupBoxDevice
      // 
      this.groupBoxDevice.Controls.Add(this.buttonLoad);
      this.groupBoxDevice.Controls.Add(this.buttonSave);
      this.groupBoxDevice.Controls.Add(this.comboAudDevice3);
      this.groupBoxDevice.Controls.Add(this.comboAudDevice2);
      this.groupBoxDevice.Controls.Add(this.checkRegisterVSources);
      this.groupBoxDevice.Controls.Add(this.label13);
      this.groupBoxDevice.Controls.Add(this.comboFormatAud);
      this.groupBoxDevice.Controls.Add(this.buttonClose);
      this.groupBoxDevice.Controls.Add(this.label2);
      this.groupBoxDevice.Controls.Add(this.label1);
      this.groupBoxDevice.Controls.Add(this.comboVidDevice);
      this.groupBoxDevice.Controls.Add(this.label5);
      this.groupBoxDevice.Controls.Add(this.comboAudDevice);
      this.groupBoxDevice.Controls.Add(this.buttonInit);
      this.groupBoxDevice.Controls.Add(this.comboInput);
      this.groupBoxDevice.Controls.Add(this.label3);
      this.groupBoxDevice.Controls.Add(this.comboFormatVid);
      this.groupBoxDevice.FlatStyle = System.Windows.Forms.FlatStyle.System;
      this.groupBoxDevice.Location = new System.Drawing.Point(8, 45);
      this.groupBoxDevice.Name = "groupBoxDevice";
      this.groupBoxDevice.Size = new System.Drawing.Size(384, 196);
      this.groupBoxDevice.TabIndex = 37;
      this.groupBoxDevice.TabStop = false;
      this.groupBoxDevice.Text = "Input Devices:";
      // 
      // buttonLoad
      // 
      this.buttonLoad.FlatStyle = System.Windows.Forms.FlatStyle.System;
      this.buttonLoad.Location = new System.Drawing.Point(289, 148);
      this.buttonLoad.Name = "buttonLoad";
      this.buttonLoad.Size = new System.Drawing.Size(84, 23);
      this.buttonLoad.TabIndex = 32;
      this.buttonLoad.Text = "Load";
      this.buttonLoad.Click += new System.EventHandler(this.buttonLoad_Click);
      // 
      // buttonSave
      // 
      this.buttonSave.FlatStyle = System.Windows.Forms.FlatStyle.System;
      this.buttonSave.Location = new System.Drawing.Point(194, 148);
      this.buttonSave.Name = "buttonSave";
      this.buttonSave.Size = new System.Drawing.Size(84, 23);
      this.buttonSave.TabIndex = 31;
      this.buttonSave.Text = "Save";
      this.buttonSave.Click += new System.EventHandler(this.buttonSave_Click);
      // 
      // comboAudDevice3
      // 
      this.comboAudDevice3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
      this.comboAudDevice3.Location = new System.Drawing.Point(196, 83);
      this.comboAudDevice3.Name = "comboAudDevice3";
      this.comboAudDevice3.Size = new System.Drawing.Size(179, 21);
      this.comboAudDevice3.TabIndex = 30;
      // 
      // comboAudDevice2
      // 
      this.comboAudDevice2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
      this.comboAudDevice2.Location = new System.Drawing.Point(196, 57);
      this.comboAudDevice2.Name = "comboAudDevice2";
      this.comboAudDevice2.Size = new System.Drawing.Size(179, 21);
      this.comboAudDevice2.TabIndex = 29;
      // 
      // checkRegisterVSources
      // 
      this.checkRegisterVSources.AutoSize = true;
      this.checkRegisterVSources.Location = new System.Drawing.Point(7, 176);
      this.checkRegisterVSources.Name = "checkRegisterVSources";
      this.checkRegisterVSources.Size = new System.Drawing.Size(204, 17);
      this.checkRegisterVSources.TabIndex = 28;
      this.checkRegisterVSources.Text = "Register Audio / Video virtual sources";
      this.checkRegisterVSources.UseVisualStyleBackColor = true;
      this.checkRegisterVSources.CheckedChanged += new System.EventHandler(this.checkRegisterVSources_CheckedChanged);
      // 
      // label13
      // 
      this.label13.Location = new System.Drawing.Point(194, 106);
      this.label13.Name = "label13";
      this.label13.Size = new System.Drawing.Size(100, 16);
      this.label13.TabIndex = 27;
      this.label13.Text = "Audio Format:";
      // 
      // comboFormatAud
      // 
      this.comboFormatAud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
      this.comboFormatAud.Enabled = false;
      this.comboFormatAud.Location = new System.Drawing.Point(195, 122);
      this.comboFormatAud.Name = "comboFormatAud";
      this.comboFormatAud.Size = new System.Drawing.Size(179, 21);
      this.comboFormatAud.TabIndex = 26;
      // 
      // buttonClose
      // 
      this.buttonClose.Enabled = false;
      this.buttonClose.FlatStyle = System.Windows.Forms.FlatStyle.System;
      this.buttonClose.Location = new System.Drawing.Point(100, 148);
      this.buttonClose.Name = "buttonClose";
      this.buttonClose.Size = new System.Drawing.Size(84, 23);
      this.buttonClose.TabIndex = 25;
      this.buttonClose.Text = "Close";
      this.buttonClose.Click += new System.EventHandler(this.buttonClose_Click);
      // 
      // label2
      // 
      this.label2.Location = new System.Drawing.Point(7, 106);
      this.label2.Name = "label2";
      this.label2.Size = new System.Drawing.Size(100, 16);
      this.label2.TabIndex = 24;
      this.label2.Text = "Input Line:";
      // 
      // label1
      // 
      this.label1.Location = new System.Drawing.Point(7, 15);
      this.label1.Name = "label1";
      this.label1.Size = new System.Drawing.Size(100, 16);
      this.label1.TabIndex = 15;
      this.label1.Text = "Video Device:";
      // 
      // comboVidDevice
      // 
      this.comboVidDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
      this.comboVidDevice.Location = new System.Drawing.Point(7, 31);
      this.comboVidDevice.Name = "comboVidDevice";
      this.comboVidDevice.Size = new System.Drawing.Size(179, 21);
      this.comboVidDevice.TabIndex = 14;
      this.comboVidDevice.SelectedIndexChanged += new System.EventHandler(this.comboVidDevice_SelectedIndexChanged);
      // 
      // label5
      // 
      this.label5.Location = new System.Drawing.Point(196, 15);
      this.label5.Name = "label5";
      this.label5.Size = new System.Drawing.Size(100, 16);
      this.label5.TabIndex = 23;
      this.label5.Text = "Audio Devices:";
      // 
      // comboAudDevice
      // 
      this.comboAudDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
      this.comboAudDevice.Location = new System.Drawing.Point(196, 31);
      this.comboAudDevice.Name = "comboAudDevice";
      this.comboAudDevice.Size = new System.Drawing.Size(179, 21);
      this.comboAudDevice.TabIndex = 22;
      this.comboAudDevice.SelectedIndexChanged += new System.EventHandler(this.comboAudDevice_SelectedIndexChanged);
      // 
      // buttonInit
      // 
      this.buttonInit.FlatStyle = System.Windows.Forms.FlatStyle.System;
      this.buttonInit.Location = new System.Drawing.Point(9, 148);
      this.buttonInit.Name = "buttonInit";
      this.buttonInit.Size = new System.Drawing.Size(84, 23);
      this.buttonInit.TabIndex = 19;
      this.buttonInit.Text = "Init";
      this.buttonInit.Click += new System.EventHandler(this.buttonInit_Click);
      // 
      // label4
      // 
      this.label4.Location = new System.Drawing.Point(27, 1);
      this.label4.Name = "label4";
      this.label4.Size = new System.Drawing.Size(192, 48);
      this.label4.TabIndex = 36;
      this.label4.Text = "AlnoDex MGLiveSource Demo Copyright 2007-09 AlnoDex http://www.alnodex.e" +
          "xample";
      this.label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      // 
      // panelPreview
      // 
      this.panelPreview.BackColor = System.Drawing.Color.DodgerBlue;
      this.panelPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
      this.panelPreview.Controls.Add(this.labelCapturing);
      this.panelPreview.Controls.Add(this.labelRec);
      this.panelPreview.Location = new System.Drawing.Point(398, 3);
      this.panelPreview.Name = "panelPreview";
      this.panelPreview.Size = new System.Drawing.Size(480, 384);
      this.panelPreview.TabIndex = 38;
      // 
      // labelCapturing
      // 
      this.labelCapturing.BackColor = System.Drawing.Color.Red;
      this.labelCapturing.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
      this.labelCapturing.ForeColor = System.Drawing.Color.White;
      this.labelCapturing.Location = new System.Drawing.Point(3, 25);
      this.labelCapturing.Name = "labelCapturing";
      this.labelCapturing.Size = new System.Drawing.Size(167, 16);
      this.labelCapturing.TabIndex = 1;
      this.labelCapturing.Text = "Capturing";
      this.labelCapturing.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      this.labelCapturing.Visible = false;
      // 
      // labelRec
      // 
      this.labelRec.BackColor = System.Drawing.Color.Red;
      this.labelRec.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
      this.labelRec.ForeColor = System.Drawing.Color.White;
      this.labelRec.Location = new System.Drawing.Point(3, 5);
      this.labelRec.Name = "labelRec";
      this.labelRec.Size = new System.Drawing.Size(167, 16);
      this.labelRec.TabIndex = 0;
      this.labelRec.Text = "WMV Streaming";
      this.labelRec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      this.labelRec.Visible = false;
      // 
      // groupBoxNetwork
      // 
      this.groupBoxNetwork.Controls.Add(this.comboVidCodec);
      this.groupBoxNetwork.Controls.Add(this.checkBoxProfile);
      this.groupBoxNetwork.Controls.Add(this.comboAudCodec);
      this.groupBoxNetwork.Controls.Add(this.checkBoxMutual);
      this.groupBoxNetwork.Controls.Add(this.numericPort);
      this.groupBoxNetwork.Controls.Add(this.textServerURL);
      this.groupBoxNetwork.Controls.Add(this.label11);
      this.groupBoxNetwork.Controls.Add(this.checkBoxMMS);
      this.groupBoxNetwork.Controls.Add(this.label10);
      this.groupBoxNetwork.Controls.Add(this.checkBoxHTTP);
      this.groupBoxNetwork.Controls.Add(this.buttonSwitch);
      this.groupBoxNetwork.Controls.Add(this.comboAudFormat);
      this.groupBoxNetwork.Controls.Add(this.label8);
      this.groupBoxNetwork.Controls.Add(this.numericBitrate);
      this.groupBoxNetwork.Controls.Add(this.buttonStop);
      this.groupBoxNetwork.Controls.Add(this.label7);
      this.groupBoxNetwork.Controls.Add(this.label6);
      this.groupBoxNetwork.Controls.Add(this.buttonStart);
      this.groupBoxNetwork.Controls.Add(this.label9);
      this.groupBoxNetwork.Enabled = false;
      this.groupBoxNetwork.FlatStyle = System.Windows.Forms.FlatStyle.System;
      this.groupBoxNetwork.Location = new System.Drawing.Point(9, 245);
      this.groupBoxNetwork.Name = "groupBoxNetwork";
      this.groupBoxNetwork.Size = new System.Drawing.Size(383, 177);
      this.groupBoxNetwork.TabIndex = 39;
      this.groupBoxNetwork.TabStop = false;
      this.groupBoxNetwork.Text = "Network Broadcasting";
      // 
      // comboVidCodec
      // 
      this.comboVidCodec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
      this.comboVidCodec.Location = new System.Drawing.Point(8, 39);
      this.comboVidCodec.Name = "comboVidCodec";
      this.comboVidCodec.Size = new System.Drawing.Size(178, 21);
      this.comboVidCodec.TabIndex = 26;
      // 
      // checkBoxProfile
      // 
      this.checkBoxProfile.AutoSize = true;
      this.checkBoxProfile.Location = new System.Drawing.Point(107, 18);
      this.checkBoxProfile.Name = "checkBoxProfile";
      this.checkBoxProfile.Size = new System.Drawing.Size(76, 17);
      this.checkBoxProfile.TabIndex = 77;
      this.checkBoxProfile.Text = "Use profile";
      this.checkBoxProfile.UseVisualStyleBackColor = true;
      this.checkBoxProfile.CheckedChanged += new System.EventHandler(this.checkBoxProfile_CheckedChanged);
      // 
      // comboAudCodec
      // 
      this.comboAudCodec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
      this.comboAudCodec.Location = new System.Drawing.Point(196, 39);
      this.comboAudCodec.Name = "comboAudCodec";
      this.comboAudCodec.Size = new System.Drawing.Size(178, 21);
      this.comboAudCodec.TabIndex = 26;
      this.comboAudCodec.SelectedIndexChanged += new System.EventHandler(this.comboAudCodec_SelectedIndexChanged);
      // 
      // checkBoxMutual
      // 
      this.checkBoxMutual.AutoSize = true;
      this.checkBoxMutual.Location = new System.Drawing.Point(271, 17);
      this.checkBoxMutual.Name = "checkBoxMutual";
      this.checkBoxMutual.Size = new System.Drawing.Size(106, 17);
      this.checkBoxMutual.TabIndex = 76;
      this.checkBoxMutual.Text = "Mutual Exclusion";
      this.checkBoxMutual.UseVisualStyleBackColor = true;
      // 
      // numericPort
      // 
      this.numericPort.Cursor = System.Windows.Forms.Cursors.Default;
      this.numericPort.Location = new System.Drawing.Point(300, 95);
      this.numericPort.Maximum = new decimal(new int[] {
            65535,
            0,
            0,
            0});
      this.numericPort.Name = "numericPort";
      this.numericPort.Size = new System.Drawing.Size(45, 20);
      this.numericPort.TabIndex = 38;
      this.numericPort.Value = new decimal(new int[] {
            8080,
            0,
            0,
            0});
      // 
      // textServerURL
      // 
      this.textServerURL.Location = new System.Drawing.Point(93, 121);
      this.textServerURL.Name = "textServerURL";
      this.textServerURL.Size = new System.Drawing.Size(279, 20);
      this.textServerURL.TabIndex = 42;
      // 
      // label11
      // 
      this.label11.Location = new System.Drawing.Point(7, 121);
      this.label11.Name = "label11";
      this.label11.Size = new System.Drawing.Size(209, 20);
      this.label11.TabIndex = 41;
      this.label11.Text = "MMS/RTSP Url:";
      this.label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      // 
      // checkBoxMMS
      // 
      this.checkBoxMMS.FlatStyle = System.Windows.Forms.FlatStyle.System;
      this.checkBoxMMS.Location = new System.Drawing.Point(8, 93);
      this.checkBoxMMS.Name = "checkBoxMMS";
      this.checkBoxMMS.Size = new System.Drawing.Size(176, 24);
      this.checkBoxMMS.TabIndex = 40;
      this.checkBoxMMS.Text = "MMS/RTSP streaming";
      // 
      // label10
      // 
      this.label10.Location = new System.Drawing.Point(347, 95);
      this.label10.Name = "label10";
      this.label10.Size = new System.Drawing.Size(25, 20);
      this.label10.TabIndex = 39;
      this.label10.Text = "port";
      this.label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      // 
      // checkBoxHTTP
      // 
      this.checkBoxHTTP.FlatStyle = System.Windows.Forms.FlatStyle.System;
      this.checkBoxHTTP.Location = new System.Drawing.Point(197, 93);
      this.checkBoxHTTP.Name = "checkBoxHTTP";
      this.checkBoxHTTP.Size = new System.Drawing.Size(100, 24);
      this.checkBoxHTTP.TabIndex = 37;
      this.checkBoxHTTP.Text = "HTTP Streaming";
      // 
      // buttonSwitch
      // 
      this.buttonSwitch.Enabled = false;
      this.buttonSwitch.FlatStyle = System.Windows.Forms.FlatStyle.System;
      this.buttonSwitch.Location = new System.Drawing.Point(196, 146);
      this.buttonSwitch.Name = "buttonSwitch";
      this.buttonSwitch.Size = new System.Drawing.Size(84, 23);
      this.buttonSwitch.TabIndex = 100;
      this.buttonSwitch.Text = "Switch";
      this.buttonSwitch.Click += new System.EventHandler(this.buttonSwitch_Click);
      // 
      // comboAudFormat
      // 
      this.comboAudFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
      this.comboAudFormat.Location = new System.Drawing.Point(196, 65);
      this.comboAudFormat.Name = "comboAudFormat";
      this.comboAudFormat.Size = new System.Drawing.Size(178, 21);
      this.comboAudFormat.TabIndex = 36;
      // 
      // label8
      // 
      this.label8.Location = new System.Drawing.Point(8, 66);
      this.label8.Name = "label8";
      this.label8.Size = new System.Drawing.Size(40, 20);
      this.label8.TabIndex = 35;
      this.label8.Text = "Bitrate:";
      this.label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      // 
      // numericBitrate
      // 
      this.numericBitrate.Cursor = System.Windows.Forms.Cursors.Default;
      this.numericBitrate.Increment = new decimal(new int[] {
            100,
            0,
            0,
            0});
      this.numericBitrate.Location = new System.Drawing.Point(56, 66);
      this.numericBitrate.Maximum = new decimal(new int[] {
            10000,
            0,
            0,
            0});
      this.numericBitrate.Name = "numericBitrate";
      this.numericBitrate.Size = new System.Drawing.Size(80, 20);
      this.numericBitrate.TabIndex = 34;
			this.numericBitrate.Value = new decimal(new int[] {
            600,
            0,
            0,
            0});
      // 
      // buttonStop
      // 
      this.buttonStop.Enabled = false;
      this.buttonStop.FlatStyle = System.Windows.Forms.FlatStyle.System;
      this.buttonStop.Location = new System.Drawing.Point(103, 146);
      this.buttonStop.Name = "buttonStop";
      this.buttonStop.Size = new System.Drawing.Size(84, 23);
      this.buttonStop.TabIndex = 41;
      this.buttonStop.Text = "Stop";
      this.buttonStop.Click += new System.EventHandler(this.buttonStop_Click);
      // 
      // label7
      // 
      this.label7.Location = new System.Drawing.Point(133, 66);
      this.label7.Name = "label7";
      this.label7.Size = new System.Drawing.Size(51, 20);
      this.label7.TabIndex = 33;
      this.label7.Text = "Kb/sec";
      this.label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      // 
      // label6
      // 
      this.label6.Location = new System.Drawing.Point(7, 18);
      this.label6.Name = "label6";
      this.label6.Size = new System.Drawing.Size(100, 16);
      this.label6.TabIndex = 27;
      this.label6.Text = "Video Codec:";
      // 
      // buttonStart
      // 
      this.buttonStart.Enabled = false;
      this.buttonStart.FlatStyle = System.Windows.Forms.FlatStyle.System;
      this.buttonStart.Location = new System.Drawing.Point(9, 146);
      this.buttonStart.Name = "buttonStart";
      this.buttonStart.Size = new System.Drawing.Size(84, 23);
      this.buttonStart.TabIndex = 40;
      this.buttonStart.Text = "Start";
      this.buttonStart.Click += new System.EventHandler(this.buttonStart_Click);
      // 
      // label9
      // 
      this.label9.Location = new System.Drawing.Point(196, 17);
      this.label9.Name = "label9";
      this.label9.Size = new System.Drawing.Size(100, 16);
      this.label9.TabIndex = 27;
      this.label9.Text = "Audio Codec:";
      // 
      // buttonCG
      // 
      this.buttonCG.Enabled = false;
      this.buttonCG.Location = new System.Drawing.Point(758, 598);
      this.buttonCG.Name = "buttonCG";
      this.buttonCG.Size = new System.Drawing.Size(120, 23);
      this.buttonCG.TabIndex = 70;
      this.buttonCG.Text = "CG Config >>";
      this.buttonCG.UseVisualStyleBackColor = true;
      this.buttonCG.Click += new System.EventHandler(this.buttonCG_Click);
      // 
      // openFileImage
      // 
      this.openFileImage.Filter = "Image Files (*.bmp,*.jpg,*.tga,*.gif,*.png,*.tif,*.wmf,*.rtf)|*.bmp;*.jpg;*.tga;*" +
          ".gif;*.png;*.tif;*.wmf;*.rtf";
      // 
      // fontDialogText
      // 
      this.fontDialogText.Font = new System.Drawing.Font("Arial", 18F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
      // 
      // buttonBitmap
      // 
      this.buttonBitmap.Location = new System.Drawing.Point(758, 573);
      this.buttonBitmap.Name = "buttonBitmap";
      this.buttonBitmap.Size = new System.Drawing.Size(120, 23);
      this.buttonBitmap.TabIndex = 96;
      this.buttonBitmap.Text = "Capture Bitmap";
      this.buttonBitmap.UseVisualStyleBackColor = true;
      this.buttonBitmap.Click += new System.EventHandler(this.buttonBitmap_Click);
      // 
      // checkKeepAspect
      // 
      this.checkKeepAspect.AutoSize = true;
      this.checkKeepAspect.Checked = true;
      this.checkKeepAspect.CheckState = System.Windows.Forms.CheckState.Checked;
      this.checkKeepAspect.Location = new System.Drawing.Point(658, 601);
      this.checkKeepAspect.Name = "checkKeepAspect";
      this.checkKeepAspect.Size = new System.Drawing.Size(87, 17);
      this.checkKeepAspect.TabIndex = 95;
      this.checkKeepAspect.Text = "Keep Aspect";
      this.checkKeepAspect.UseVisualStyleBackColor = true;
      this.checkKeepAspect.CheckedChanged += new System.EventHandler(this.checkKeepAspect_CheckedChanged);
      // 
      // checkBoxAudio
      // 
      this.checkBoxAudio.AutoSize = true;
      this.checkBoxAudio.Checked = true;
      this.checkBoxAudio.CheckState = System.Windows.Forms.CheckState.Checked;
      this.checkBoxAudio.Location = new System.Drawing.Point(6, 5);
      this.checkBoxAudio.Name = "checkBoxAudio";
      this.checkBoxAudio.Size = new System.Drawing.Size(94, 17);
      this.checkBoxAudio.TabIndex = 83;
      this.checkBoxAudio.Text = "Audio Preview";
      this.checkBoxAudio.UseVisualStyleBackColor = true;
      this.checkBoxAudio.CheckedChanged += new System.EventHandler(this.checkBoxAudio_CheckedChanged);
      // 
      // label12
      // 
      this.label12.AutoSize = true;
      this.label12.Location = new System.Drawing.Point(107, 6);
      this.label12.Name = "label12";
      this.label12.Size = new System.Drawing.Size(28, 13);
      this.label12.TabIndex = 97;
      this.label12.Text = "Left:";
      // 
      // panelAudio
      // 
      this.panelAudio.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
      this.panelAudio.Controls.Add(this.labelLevelRight);
      this.panelAudio.Controls.Add(this.trackBarRight);
      this.panelAudio.Controls.Add(this.label14);
      this.panelAudio.Controls.Add(this.labelLevelLeft);
      this.panelAudio.Controls.Add(this.trackBarLeft);
      this.panelAudio.Controls.Add(this.checkBoxAudio);
      this.panelAudio.Controls.Add(this.label12);
      this.panelAudio.Location = new System.Drawing.Point(398, 510);
      this.panelAudio.Name = "panelAudio";
      this.panelAudio.Size = new System.Drawing.Size(480, 47);
      this.panelAudio.TabIndex = 98;
      // 
      // labelLevelRight
      // 
      this.labelLevelRight.BackColor = System.Drawing.Color.Lime;
      this.labelLevelRight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
      this.labelLevelRight.Location = new System.Drawing.Point(141, 27);
      this.labelLevelRight.Name = "labelLevelRight";
      this.labelLevelRight.Size = new System.Drawing.Size(331, 6);
      this.labelLevelRight.TabIndex = 101;
      // 
      // trackBarRight
      // 
      this.trackBarRight.AutoSize = false;
      this.trackBarRight.Location = new System.Drawing.Point(135, 24);
      this.trackBarRight.Maximum = 30;
      this.trackBarRight.Minimum = -60;
      this.trackBarRight.Name = "trackBarRight";
      this.trackBarRight.Size = new System.Drawing.Size(342, 18);
      this.trackBarRight.TabIndex = 100;
      this.trackBarRight.TickFrequency = 10;
      this.trackBarRight.TickStyle = System.Windows.Forms.TickStyle.TopLeft;
      this.trackBarRight.Scroll += new System.EventHandler(this.trackBarRight_Scroll);
      // 
      // label14
      // 
      this.label14.AutoSize = true;
      this.label14.Location = new System.Drawing.Point(100, 27);
      this.label14.Name = "label14";
      this.label14.Size = new System.Drawing.Size(35, 13);
      this.label14.TabIndex = 99;
      this.label14.Text = "Right:";
      // 
      // labelLevelLeft
      // 
      this.labelLevelLeft.BackColor = System.Drawing.Color.Lime;
      this.labelLevelLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
      this.labelLevelLeft.Location = new System.Drawing.Point(141, 6);
      this.labelLevelLeft.Name = "labelLevelLeft";
      this.labelLevelLeft.Size = new System.Drawing.Size(331, 6);
      this.labelLevelLeft.TabIndex = 57;
      // 
      // trackBarLeft
      // 
      this.trackBarLeft.AutoSize = false;
      this.trackBarLeft.Location = new System.Drawing.Point(135, 3);
      this.trackBarLeft.Maximum = 30;
      this.trackBarLeft.Minimum = -60;
      this.trackBarLeft.Name = "trackBarLeft";
      this.trackBarLeft.Size = new System.Drawing.Size(342, 18);
      this.trackBarLeft.TabIndex = 98;
      this.trackBarLeft.TickFrequency = 10;
      this.trackBarLeft.TickStyle = System.Windows.Forms.TickStyle.TopLeft;
      this.trackBarLeft.Scroll += new System.EventHandler(this.trackBarLeft_Scroll);
      // 
      // timerVU
      // 
      this.timerVU.Tick += new System.EventHandler(this.timerVU_Tick);
      // 
      // checkBoxVideo
      // 
      this.checkBoxVideo.AutoSize = true;
      this.checkBoxVideo.Checked = true;
      this.checkBoxVideo.CheckState = System.Windows.Forms.CheckState.Checked;
      this.checkBoxVideo.Location = new System.Drawing.Point(658, 578);
      this.checkBoxVideo.Name = "checkBoxVideo";
      this.checkBoxVideo.Size = new System.Drawing.Size(94, 17);
      this.checkBoxVideo.TabIndex = 99;
      this.checkBoxVideo.Text = "Video Preview";
      this.checkBoxVideo.UseVisualStyleBackColor = true;
      this.checkBoxVideo.CheckedChanged += new System.EventHandler(this.checkBoxVideo_CheckedChanged);
      // 
      // saveFileWMV
      // 
      this.saveFileWMV.DefaultExt = "wmv";
      this.saveFileWMV.Filter = "Windows Media Files (*.wmv,*.asf)|*.wmv;*.asf";
      // 
      // openFilePRX
      // 
      this.openFilePRX.DefaultExt = "prx";
      this.openFilePRX.FileName = "openFilePRX";
      this.openFilePRX.Filter = "Windows Media Profiles (*.prx)|*.prx";
      // 
      // saveFileLive
      // 
      this.saveFileLive.DefaultExt = "ml-live";
      this.saveFileLive.Filter = "AlnoDex Live Source Config (*.ml-live)|*.ml-live";
      // 
      // openFileLive
      // 
      this.openFileLive.DefaultExt = "ml-live";
      this.openFileLive.FileName = "openFilePRX";
      this.openFileLive.Filter = "AlnoDex Live Source Config (*.ml-live)|*.ml-live";
      // 
      // labelAudQ
      // 
      this.labelAudQ.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
      this.labelAudQ.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.labelAudQ.Location = new System.Drawing.Point(398, 479);
      this.labelAudQ.Name = "labelAudQ";
      this.labelAudQ.Size = new System.Drawing.Size(480, 28);
      this.labelAudQ.TabIndex = 119;
      this.labelAudQ.Text = "Audio:";
      this.labelAudQ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      // 
      // labelVidQ
      // 
      this.labelVidQ.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
      this.labelVidQ.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.labelVidQ.Location = new System.Drawing.Point(398, 449);
      this.labelVidQ.Name = "labelVidQ";
      this.labelVidQ.Size = new System.Drawing.Size(480, 28);
      this.labelVidQ.TabIndex = 118;
      this.labelVidQ.Text = "Video:";
      this.labelVidQ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      // 
      // timerQuality
      // 
      this.timerQuality.Enabled = true;
      this.timerQuality.Interval = 33;
      this.timerQuality.Tick += new System.EventHandler(this.timerQuality_Tick);
      // 
      // panel3
      // 
      this.panel3.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
      this.panel3.Controls.Add(this.label15);
      this.panel3.Location = new System.Drawing.Point(885, 465);
      this.panel3.Name = "panel3";
      this.panel3.Size = new System.Drawing.Size(265, 39);
      this.panel3.TabIndex = 142;
      // 
      // label15
      // 
      this.label15.AutoSize = true;
      this.label15.Location = new System.Drawing.Point(5, 5);
      this.label15.Name = "label15";
      this.label15.Size = new System.Drawing.Size(106, 26);
      this.label15.TabIndex = 4;
      this.label15.Text = "Manul CG Controlling\r\n(advanced)";
      // 
      // buttonCGConfig
      // 
      this.buttonCGConfig.Location = new System.Drawing.Point(886, 510);
      this.buttonCGConfig.Name = "buttonCGConfig";
      this.buttonCGConfig.Size = new System.Drawing.Size(120, 23);
      this.buttonCGConfig.TabIndex = 141;
      this.buttonCGConfig.Text = "CG config panel";
      this.buttonCGConfig.UseVisualStyleBackColor = true;
      this.buttonCGConfig.Click += new System.EventHandler(this.buttonCGConfig_Click);
      // 
      // buttonCGShowPP
      // 
      this.buttonCGShowPP.Location = new System.Drawing.Point(1029, 510);
      this.buttonCGShowPP.Name = "buttonCGShowPP";
      this.buttonCGShowPP.Size = new System.Drawing.Size(120, 23);
      this.buttonCGShowPP.TabIndex = 140;
      this.buttonCGShowPP.Text = "CG property page";
      this.buttonCGShowPP.UseVisualStyleBackColor = true;
      this.buttonCGShowPP.Click += new System.EventHandler(this.buttonCGShowPP_Click);
      // 
      // checkBoxCGDemo
      // 
      this.checkBoxCGDemo.AutoSize = true;
      this.checkBoxCGDemo.Location = new System.Drawing.Point(884, 3);
      this.checkBoxCGDemo.Name = "checkBoxCGDemo";
      this.checkBoxCGDemo.Size = new System.Drawing.Size(119, 17);
      this.checkBoxCGDemo.TabIndex = 139;
      this.checkBoxCGDemo.Text = "Enable Demo mode";
      this.checkBoxCGDemo.UseVisualStyleBackColor = true;
      this.checkBoxCGDemo.CheckedChanged += new System.EventHandler(this.checkBoxCGDemo_CheckedChanged);
      // 
      // panelTemplate
      // 
      this.panelTemplate.BackColor = System.Drawing.Color.WhiteSmoke;
      this.panelTemplate.Controls.Add(this.labelWarn);
      this.panelTemplate.Controls.Add(this.buttonCGLoad);
      this.panelTemplate.Controls.Add(this.label16);
      this.panelTemplate.Controls.Add(this.numericEnterTime);
      this.panelTemplate.Controls.Add(this.label17);
      this.panelTemplate.Controls.Add(this.label18);
      this.panelTemplate.Controls.Add(this.numericShowTime);
      this.panelTemplate.Controls.Add(this.label19);
      this.panelTemplate.Controls.Add(this.buttonCGShowBanner);
      this.panelTemplate.Controls.Add(this.textBoxBannerContent);
      this.panelTemplate.Controls.Add(this.label20);
      this.panelTemplate.Controls.Add(this.textBoxBannerTitle);
      this.panelTemplate.Controls.Add(this.label21);
      this.panelTemplate.Controls.Add(this.label22);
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
      this.panelTemplate.Controls.Add(this.label25);
      this.panelTemplate.Enabled = false;
      this.panelTemplate.Location = new System.Drawing.Point(885, 23);
      this.panelTemplate.Name = "panelTemplate";
      this.panelTemplate.Size = new System.Drawing.Size(265, 439);
      this.panelTemplate.TabIndex = 138;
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
      // label16
      // 
      this.label16.AutoSize = true;
      this.label16.Location = new System.Drawing.Point(213, 94);
      this.label16.Name = "label16";
      this.label16.Size = new System.Drawing.Size(47, 13);
      this.label16.TabIndex = 24;
      this.label16.Text = "seconds";
      // 
      // numericEnterTime
      // 
      this.numericEnterTime.DecimalPlaces = 2;
      this.numericEnterTime.Location = new System.Drawing.Point(155, 91);
      this.numericEnterTime.Name = "numericEnterTime";
      this.numericEnterTime.Size = new System.Drawing.Size(52, 20);
      this.numericEnterTime.TabIndex = 23;
      this.numericEnterTime.Value = new decimal(new int[] {
            5,
            0,
            0,
            65536});
      // 
      // label17
      // 
      this.label17.AutoSize = true;
      this.label17.Location = new System.Drawing.Point(3, 94);
      this.label17.Name = "label17";
      this.label17.Size = new System.Drawing.Size(137, 13);
      this.label17.TabIndex = 22;
      this.label17.Text = "Default Entance / Exit time:";
      // 
      // label18
      // 
      this.label18.AutoSize = true;
      this.label18.Location = new System.Drawing.Point(213, 413);
      this.label18.Name = "label18";
      this.label18.Size = new System.Drawing.Size(47, 13);
      this.label18.TabIndex = 21;
      this.label18.Text = "seconds";
      // 
      // numericShowTime
      // 
      this.numericShowTime.DecimalPlaces = 1;
      this.numericShowTime.Location = new System.Drawing.Point(155, 410);
      this.numericShowTime.Name = "numericShowTime";
      this.numericShowTime.Size = new System.Drawing.Size(52, 20);
      this.numericShowTime.TabIndex = 20;
      this.numericShowTime.Value = new decimal(new int[] {
            10,
            0,
            0,
            0});
      // 
      // label19
      // 
      this.label19.AutoSize = true;
      this.label19.Location = new System.Drawing.Point(131, 413);
      this.label19.Name = "label19";
      this.label19.Size = new System.Drawing.Size(19, 13);
      this.label19.TabIndex = 19;
      this.label19.Text = "for";
      // 
      // buttonCGShowBanner
      // 
      this.buttonCGShowBanner.Enabled = false;
      this.buttonCGShowBanner.Location = new System.Drawing.Point(52, 408);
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
      this.textBoxBannerContent.Location = new System.Drawing.Point(52, 363);
      this.textBoxBannerContent.Multiline = true;
      this.textBoxBannerContent.Name = "textBoxBannerContent";
      this.textBoxBannerContent.Size = new System.Drawing.Size(208, 39);
      this.textBoxBannerContent.TabIndex = 17;
      this.textBoxBannerContent.Text = "Put new content here...\r\n... and here ...";
      // 
      // label20
      // 
      this.label20.AutoSize = true;
      this.label20.Location = new System.Drawing.Point(3, 366);
      this.label20.Name = "label20";
      this.label20.Size = new System.Drawing.Size(47, 13);
      this.label20.TabIndex = 16;
      this.label20.Text = "Content:";
      // 
      // textBoxBannerTitle
      // 
      this.textBoxBannerTitle.Location = new System.Drawing.Point(52, 337);
      this.textBoxBannerTitle.Name = "textBoxBannerTitle";
      this.textBoxBannerTitle.Size = new System.Drawing.Size(208, 20);
      this.textBoxBannerTitle.TabIndex = 15;
      this.textBoxBannerTitle.Text = "Put new title here...";
      // 
      // label21
      // 
      this.label21.AutoSize = true;
      this.label21.Location = new System.Drawing.Point(3, 340);
      this.label21.Name = "label21";
      this.label21.Size = new System.Drawing.Size(30, 13);
      this.label21.TabIndex = 14;
      this.label21.Text = "Title:";
      // 
      // label22
      // 
      this.label22.AutoSize = true;
      this.label22.Location = new System.Drawing.Point(3, 318);
      this.label22.Name = "label22";
      this.label22.Size = new System.Drawing.Size(74, 13);
      this.label22.TabIndex = 13;
      this.label22.Text = "Name banner:";
      // 
      // buttonCGBrowseNews
      // 
      this.buttonCGBrowseNews.Location = new System.Drawing.Point(52, 289);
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
      this.checkBoxCGNews.Location = new System.Drawing.Point(6, 270);
      this.checkBoxCGNews.Name = "checkBoxCGNews";
      this.checkBoxCGNews.Size = new System.Drawing.Size(146, 17);
      this.checkBoxCGNews.TabIndex = 11;
      this.checkBoxCGNews.Text = "Show news line &&  clocks";
      this.checkBoxCGNews.UseVisualStyleBackColor = true;
      this.checkBoxCGNews.CheckedChanged += new System.EventHandler(this.checkBoxCGNews_CheckedChanged);
      // 
      // buttonCGBrowseStocks
      // 
      this.buttonCGBrowseStocks.Location = new System.Drawing.Point(52, 241);
      this.buttonCGBrowseStocks.Name = "buttonCGBrowseStocks";
      this.buttonCGBrowseStocks.Size = new System.Drawing.Size(196, 23);
      this.buttonCGBrowseStocks.TabIndex = 10;
      this.buttonCGBrowseStocks.Text = "Browse for other source for stocks";
      this.buttonCGBrowseStocks.UseVisualStyleBackColor = true;
      this.buttonCGBrowseStocks.Click += new System.EventHandler(this.buttonCGBrowseStocks_Click);
      // 
      // buttonCGBrowseWeather
      // 
      this.buttonCGBrowseWeather.Location = new System.Drawing.Point(52, 211);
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
      this.checkBoxCGStocks.Location = new System.Drawing.Point(6, 185);
      this.checkBoxCGStocks.Name = "checkBoxCGStocks";
      this.checkBoxCGStocks.Size = new System.Drawing.Size(145, 17);
      this.checkBoxCGStocks.TabIndex = 8;
      this.checkBoxCGStocks.Text = "Show Stocks &&  Weather";
      this.checkBoxCGStocks.UseVisualStyleBackColor = true;
      this.checkBoxCGStocks.CheckedChanged += new System.EventHandler(this.checkBoxCGStocks_CheckedChanged);
      // 
      // buttonCGChangeTitle
      // 
      this.buttonCGChangeTitle.Location = new System.Drawing.Point(204, 155);
      this.buttonCGChangeTitle.Name = "buttonCGChangeTitle";
      this.buttonCGChangeTitle.Size = new System.Drawing.Size(56, 23);
      this.buttonCGChangeTitle.TabIndex = 7;
      this.buttonCGChangeTitle.Text = "Change";
      this.buttonCGChangeTitle.UseVisualStyleBackColor = true;
      this.buttonCGChangeTitle.Click += new System.EventHandler(this.buttonCGChangeTitle_Click);
      // 
      // textBoxTitle
      // 
      this.textBoxTitle.Location = new System.Drawing.Point(23, 157);
      this.textBoxTitle.Name = "textBoxTitle";
      this.textBoxTitle.Size = new System.Drawing.Size(175, 20);
      this.textBoxTitle.TabIndex = 6;
      this.textBoxTitle.Text = "Put new title here...";
      // 
      // checkBoxCGTitle
      // 
      this.checkBoxCGTitle.AutoSize = true;
      this.checkBoxCGTitle.Enabled = false;
      this.checkBoxCGTitle.Location = new System.Drawing.Point(6, 136);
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
      this.checkBoxCGLogo.Location = new System.Drawing.Point(6, 114);
      this.checkBoxCGLogo.Name = "checkBoxCGLogo";
      this.checkBoxCGLogo.Size = new System.Drawing.Size(80, 17);
      this.checkBoxCGLogo.TabIndex = 4;
      this.checkBoxCGLogo.Text = "Show Logo";
      this.checkBoxCGLogo.UseVisualStyleBackColor = true;
      this.checkBoxCGLogo.CheckedChanged += new System.EventHandler(this.checkBoxCGLogo_CheckedChanged);
      // 
      // panel2
      // 
      this.panel2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
      this.panel2.Controls.Add(this.label23);
      this.panel2.Controls.Add(this.label24);
      this.panel2.Location = new System.Drawing.Point(0, 0);
      this.panel2.Name = "panel2";
      this.panel2.Size = new System.Drawing.Size(265, 42);
      this.panel2.TabIndex = 3;
      // 
      // label23
      // 
      this.label23.AutoSize = true;
      this.label23.Location = new System.Drawing.Point(3, 8);
      this.label23.Name = "label23";
      this.label23.Size = new System.Drawing.Size(253, 26);
      this.label23.TabIndex = 4;
      this.label23.Text = "Template based CG controlling:\r\n- use predefined CG Composition for control overl" +
          "ays";
      // 
      // label24
      // 
      this.label24.AutoSize = true;
      this.label24.Location = new System.Drawing.Point(7, 8);
      this.label24.Name = "label24";
      this.label24.Size = new System.Drawing.Size(253, 26);
      this.label24.TabIndex = 3;
      this.label24.Text = "Template based CG controlling:\r\n- use predefined CG Composition for control overl" +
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
      // label25
      // 
      this.label25.AutoSize = true;
      this.label25.Location = new System.Drawing.Point(3, 50);
      this.label25.Name = "label25";
      this.label25.Size = new System.Drawing.Size(73, 13);
      this.label25.TabIndex = 0;
      this.label25.Text = "Template File:";
      // 
      // labelVidGrabber
      // 
      this.labelVidGrabber.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
      this.labelVidGrabber.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.labelVidGrabber.Location = new System.Drawing.Point(398, 389);
      this.labelVidGrabber.Name = "labelVidGrabber";
      this.labelVidGrabber.Size = new System.Drawing.Size(480, 28);
      this.labelVidGrabber.TabIndex = 143;
      this.labelVidGrabber.Text = "Video grabber";
      this.labelVidGrabber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      // 
      // labelAudGrabber
      // 
      this.labelAudGrabber.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
      this.labelAudGrabber.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.labelAudGrabber.Location = new System.Drawing.Point(398, 419);
      this.labelAudGrabber.Name = "labelAudGrabber";
      this.labelAudGrabber.Size = new System.Drawing.Size(480, 28);
      this.labelAudGrabber.TabIndex = 144;
      this.labelAudGrabber.Text = "Audio grabber";
      this.labelAudGrabber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      // 
      // groupBoxCapture
      // 
      this.groupBoxCapture.Controls.Add(this.buttonAProps);
      this.groupBoxCapture.Controls.Add(this.buttonVProps);
      this.groupBoxCapture.Controls.Add(this.label30);
      this.groupBoxCapture.Controls.Add(this.comboBoxCapFormat);
      this.groupBoxCapture.Controls.Add(this.buttonMuxProps);
      this.groupBoxCapture.Controls.Add(this.buttonSwitchCap);
      this.groupBoxCapture.Controls.Add(this.buttonStopCap);
      this.groupBoxCapture.Controls.Add(this.buttonStartCap);
      this.groupBoxCapture.Controls.Add(this.comboVidCodecCap);
      this.groupBoxCapture.Controls.Add(this.comboAudCodecCap);
      this.groupBoxCapture.Controls.Add(this.comboAudFormatCap);
      this.groupBoxCapture.Controls.Add(this.label26);
      this.groupBoxCapture.Controls.Add(this.numericRateCap);
      this.groupBoxCapture.Controls.Add(this.label27);
      this.groupBoxCapture.Controls.Add(this.label28);
      this.groupBoxCapture.Controls.Add(this.label29);
      this.groupBoxCapture.Controls.Add(this.OptionMg);
      this.groupBoxCapture.Controls.Add(this.OptionAVI);
      this.groupBoxCapture.Controls.Add(this.OptionASF);
      this.groupBoxCapture.Controls.Add(this.OptionDV);
      this.groupBoxCapture.Enabled = false;
      this.groupBoxCapture.Location = new System.Drawing.Point(8, 426);
      this.groupBoxCapture.Name = "groupBoxCapture";
      this.groupBoxCapture.Size = new System.Drawing.Size(384, 200);
      this.groupBoxCapture.TabIndex = 145;
      this.groupBoxCapture.TabStop = false;
      this.groupBoxCapture.Text = "Capturing";
      // 
      // buttonAProps
      // 
      this.buttonAProps.Location = new System.Drawing.Point(200, 62);
      this.buttonAProps.Name = "buttonAProps";
      this.buttonAProps.Size = new System.Drawing.Size(175, 23);
      this.buttonAProps.TabIndex = 108;
      this.buttonAProps.Text = "Audio codec props";
      this.buttonAProps.UseVisualStyleBackColor = true;
      this.buttonAProps.Click += new System.EventHandler(this.buttonAProps_Click);
      // 
      // buttonVProps
      // 
      this.buttonVProps.Location = new System.Drawing.Point(200, 38);
      this.buttonVProps.Name = "buttonVProps";
      this.buttonVProps.Size = new System.Drawing.Size(175, 23);
      this.buttonVProps.TabIndex = 107;
      this.buttonVProps.Text = "Video codec props";
      this.buttonVProps.UseVisualStyleBackColor = true;
      this.buttonVProps.Click += new System.EventHandler(this.buttonVProps_Click);
      // 
      // label30
      // 
      this.label30.AutoSize = true;
      this.label30.Location = new System.Drawing.Point(9, 38);
      this.label30.Name = "label30";
      this.label30.Size = new System.Drawing.Size(39, 13);
      this.label30.TabIndex = 106;
      this.label30.Text = "Format";
      // 
      // comboBoxCapFormat
      // 
      this.comboBoxCapFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
      this.comboBoxCapFormat.FormattingEnabled = true;
      this.comboBoxCapFormat.Location = new System.Drawing.Point(10, 55);
      this.comboBoxCapFormat.Name = "comboBoxCapFormat";
      this.comboBoxCapFormat.Size = new System.Drawing.Size(177, 21);
      this.comboBoxCapFormat.TabIndex = 105;
      this.comboBoxCapFormat.SelectedIndexChanged += new System.EventHandler(this.comboBoxCapFormat_SelectedIndexChanged);
      // 
      // buttonMuxProps
      // 
      this.buttonMuxProps.Location = new System.Drawing.Point(200, 14);
      this.buttonMuxProps.Name = "buttonMuxProps";
      this.buttonMuxProps.Size = new System.Drawing.Size(175, 23);
      this.buttonMuxProps.TabIndex = 104;
      this.buttonMuxProps.Text = "Muxer props";
      this.buttonMuxProps.UseVisualStyleBackColor = true;
      this.buttonMuxProps.Click += new System.EventHandler(this.buttonMuxProps_Click);
      // 
      // buttonSwitchCap
      // 
      this.buttonSwitchCap.Enabled = false;
      this.buttonSwitchCap.FlatStyle = System.Windows.Forms.FlatStyle.System;
      this.buttonSwitchCap.Location = new System.Drawing.Point(196, 164);
      this.buttonSwitchCap.Name = "buttonSwitchCap";
      this.buttonSwitchCap.Size = new System.Drawing.Size(84, 23);
      this.buttonSwitchCap.TabIndex = 103;
      this.buttonSwitchCap.Text = "Switch";
      this.buttonSwitchCap.Click += new System.EventHandler(this.buttonSwitchCap_Click);
      // 
      // buttonStopCap
      // 
      this.buttonStopCap.Enabled = false;
      this.buttonStopCap.FlatStyle = System.Windows.Forms.FlatStyle.System;
      this.buttonStopCap.Location = new System.Drawing.Point(103, 164);
      this.buttonStopCap.Name = "buttonStopCap";
      this.buttonStopCap.Size = new System.Drawing.Size(84, 23);
      this.buttonStopCap.TabIndex = 102;
      this.buttonStopCap.Text = "Stop";
      this.buttonStopCap.Click += new System.EventHandler(this.buttonStopCap_Click);
      // 
      // buttonStartCap
      // 
      this.buttonStartCap.Enabled = false;
      this.buttonStartCap.FlatStyle = System.Windows.Forms.FlatStyle.System;
      this.buttonStartCap.Location = new System.Drawing.Point(10, 164);
      this.buttonStartCap.Name = "buttonStartCap";
      this.buttonStartCap.Size = new System.Drawing.Size(84, 23);
      this.buttonStartCap.TabIndex = 101;
      this.buttonStartCap.Text = "Start";
      this.buttonStartCap.Click += new System.EventHandler(this.buttonStartCap_Click);
      // 
      // comboVidCodecCap
      // 
      this.comboVidCodecCap.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
      this.comboVidCodecCap.Location = new System.Drawing.Point(9, 110);
      this.comboVidCodecCap.Name = "comboVidCodecCap";
      this.comboVidCodecCap.Size = new System.Drawing.Size(178, 21);
      this.comboVidCodecCap.TabIndex = 38;
      this.comboVidCodecCap.SelectedIndexChanged += new System.EventHandler(this.comboVidCodecCap_SelectedIndexChanged);
      // 
      // comboAudCodecCap
      // 
      this.comboAudCodecCap.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
      this.comboAudCodecCap.Location = new System.Drawing.Point(197, 110);
      this.comboAudCodecCap.Name = "comboAudCodecCap";
      this.comboAudCodecCap.Size = new System.Drawing.Size(178, 21);
      this.comboAudCodecCap.TabIndex = 37;
      this.comboAudCodecCap.SelectedIndexChanged += new System.EventHandler(this.comboAudCodecCap_SelectedIndexChanged);
      // 
      // comboAudFormatCap
      // 
      this.comboAudFormatCap.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
      this.comboAudFormatCap.Location = new System.Drawing.Point(197, 136);
      this.comboAudFormatCap.Name = "comboAudFormatCap";
      this.comboAudFormatCap.Size = new System.Drawing.Size(178, 21);
      this.comboAudFormatCap.TabIndex = 44;
      // 
      // label26
      // 
      this.label26.Location = new System.Drawing.Point(9, 137);
      this.label26.Name = "label26";
      this.label26.Size = new System.Drawing.Size(40, 20);
      this.label26.TabIndex = 43;
      this.label26.Text = "Bitrate:";
      this.label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      // 
      // numericRateCap
      // 
      this.numericRateCap.Cursor = System.Windows.Forms.Cursors.Default;
      this.numericRateCap.Increment = new decimal(new int[] {
            100,
            0,
            0,
            0});
      this.numericRateCap.Location = new System.Drawing.Point(57, 137);
      this.numericRateCap.Maximum = new decimal(new int[] {
            10000,
            0,
            0,
            0});
      this.numericRateCap.Name = "numericRateCap";
      this.numericRateCap.Size = new System.Drawing.Size(80, 20);
      this.numericRateCap.TabIndex = 42;
      this.numericRateCap.Value = new decimal(new int[] {
            1024,
            0,
            0,
            0});
      // 
      // label27
      // 
      this.label27.Location = new System.Drawing.Point(134, 137);
      this.label27.Name = "label27";
      this.label27.Size = new System.Drawing.Size(51, 20);
      this.label27.TabIndex = 41;
      this.label27.Text = "Kb/sec";
      this.label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      // 
      // label28
      // 
      this.label28.Location = new System.Drawing.Point(8, 94);
      this.label28.Name = "label28";
      this.label28.Size = new System.Drawing.Size(100, 16);
      this.label28.TabIndex = 39;
      this.label28.Text = "Video Codec:";
      // 
      // label29
      // 
      this.label29.Location = new System.Drawing.Point(197, 93);
      this.label29.Name = "label29";
      this.label29.Size = new System.Drawing.Size(100, 16);
      this.label29.TabIndex = 40;
      this.label29.Text = "Audio Codec:";
      // 
      // OptionMg
      // 
      this.OptionMg.AutoSize = true;
      this.OptionMg.Location = new System.Drawing.Point(137, 14);
      this.OptionMg.Name = "OptionMg";
      this.OptionMg.Size = new System.Drawing.Size(61, 17);
      this.OptionMg.TabIndex = 3;
      this.OptionMg.TabStop = true;
      this.OptionMg.Text = "MGCap";
      this.OptionMg.UseVisualStyleBackColor = true;
      this.OptionMg.CheckedChanged += new System.EventHandler(this.OptionMpeg_CheckedChanged);
      // 
      // OptionAVI
      // 
      this.OptionAVI.AutoSize = true;
      this.OptionAVI.Location = new System.Drawing.Point(94, 14);
      this.OptionAVI.Name = "OptionAVI";
      this.OptionAVI.Size = new System.Drawing.Size(42, 17);
      this.OptionAVI.TabIndex = 2;
      this.OptionAVI.TabStop = true;
      this.OptionAVI.Text = "AVI";
      this.OptionAVI.UseVisualStyleBackColor = true;
      this.OptionAVI.CheckedChanged += new System.EventHandler(this.OptionAVI_CheckedChanged);
      // 
      // OptionASF
      // 
      this.OptionASF.AutoSize = true;
      this.OptionASF.Location = new System.Drawing.Point(48, 14);
      this.OptionASF.Name = "OptionASF";
      this.OptionASF.Size = new System.Drawing.Size(45, 17);
      this.OptionASF.TabIndex = 1;
      this.OptionASF.TabStop = true;
      this.OptionASF.Text = "ASF";
      this.OptionASF.UseVisualStyleBackColor = true;
      this.OptionASF.CheckedChanged += new System.EventHandler(this.OptionASF_CheckedChanged);
      // 
      // OptionDV
      // 
      this.OptionDV.AutoSize = true;
      this.OptionDV.Location = new System.Drawing.Point(7, 14);
      this.OptionDV.Name = "OptionDV";
      this.OptionDV.Size = new System.Drawing.Size(40, 17);
      this.OptionDV.TabIndex = 0;
      this.OptionDV.TabStop = true;
      this.OptionDV.Text = "DV";
      this.OptionDV.UseVisualStyleBackColor = true;
      this.OptionDV.CheckedChanged += new System.EventHandler(this.OptionDV_CheckedChanged);
      // 
      // Form1
      // 
      this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
      this.BackColor = System.Drawing.Color.White;
      this.ClientSize = new System.Drawing.Size(882, 628);
      this.Controls.Add(this.groupBoxCapture);
      this.Controls.Add(this.labelAudGrabber);
      this.Controls.Add(this.labelVidGrabber);
      this.Controls.Add(this.panel3);
      this.Controls.Add(this.labelVidQ);
      this.Controls.Add(this.buttonCGConfig);
      this.Controls.Add(this.buttonCGShowPP);
      this.Controls.Add(this.checkBoxCGDemo);
      this.Controls.Add(this.panelTemplate);
      this.Controls.Add(this.labelAudQ);
      this.Controls.Add(this.checkBoxVideo);
      this.Controls.Add(this.panelAudio);
      this.Controls.Add(this.buttonBitmap);
      this.Controls.Add(this.checkKeepAspect);
      this.Controls.Add(this.buttonCG);
      this.Controls.Add(this.groupBoxNetwork);
      this.Controls.Add(this.panelPreview);
      this.Controls.Add(this.groupBoxDevice);
      this.Controls.Add(this.label4);
      this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
      this.MaximizeBox = false;
      this.Name = "Form1";
      this.Text = "Broadcast Automation Platform - MGLiveSource WM Streaming Demo";
      this.Load += new System.EventHandler(this.Form1_Load);
      this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Form1_FormClosed);
      this.groupBoxDevice.ResumeLayout(false);
      this.groupBoxDevice.PerformLayout();
      this.panelPreview.ResumeLayout(false);
      this.groupBoxNetwork.ResumeLayout(false);
      this.groupBoxNetwork.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.numericPort)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.numericBitrate)).EndInit();
      this.panelAudio.ResumeLayout(false);
      this.panelAudio.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.trackBarRight)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.trackBarLeft)).EndInit();
      this.panel3.ResumeLayout(false);
      this.panel3.PerformLayout();
      this.panelTemplate.ResumeLayout(false);
      this.panelTemplate.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.numericEnterTime)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.numericShowTime)).EndInit();
      this.panel2.ResumeLayout(false);
      this.panel2.PerformLayout();
      this.groupBoxCapture.ResumeLayout(false);
      this.groupBoxCapture.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.numericRateCap)).EndInit();
      this.ResumeLayout(false);
      this.PerformLayout();

		}
		#endregion

		/// <summary>
		/// Windows Forms and the COM objects used here run on a single-threaded apartment thread.
		/// </summary>
		[STAThread]
		static void Main() 
		{
      // Visual styles must be enabled before any control is created, so this comes ahead of
      // constructing Form1.
      Application.EnableVisualStyles();
      Application.DoEvents();
			Application.Run(new Form1());
		}

		/// <summary>
		/// Shows the sample time with three decimals and the sample size in bytes; for example,
		/// dblTime 12.3456 with cbSampleData 4096 gives "Audio grabber: 12.346 Size: 4096".
		/// </summary>
		private void m_objAudGrabber_OnSampleData(double dblTime, int lMediaTime, int nFlags, int cbSampleData, int pbSampleData)
		{
			labelAudGrabber.Text = "Audio grabber: "+String.Format("{0:0.000}", dblTime)+" Size: "+ cbSampleData;
		}

		private void m_objVidGrabber_OnSampleData(double dblTime, int lMediaTime, int nFlags, int cbSampleData, int pbSampleData)
		{
			// lMediaTime is an int but uses the same three-decimal format, so 40 prints as
			// "40.000".
			labelVidGrabber.Text = "Video grabber: "+String.Format("{0:0.000}", dblTime)+"/"+String.Format("{0:0.000}", lMediaTime)+" Size: "+ cbSampleData;
		}

		/// <summary>
		/// The sink attached to the source is stopped and closed first, then the source; each step
		/// has its own try, so a failure in the first still lets the source close.
		/// </summary>
		private void Form1_FormClosed(object sender, FormClosedEventArgs e)
		{
			try
			{
				m_objWMVSink.Stop();
				m_objWMVSink.Close();
			}
			catch(Exception)
			{
			}
			try
			{
				m_objMGLiveSource.Stop();
				m_objMGLiveSource.Close();
			}
			catch(Exception)
			{
			}
		}



		// Update video input device list
		private void FillDevices()
		{
			// sBuff is reused as the out/ref buffer for every device query below and ends up
			// holding the last name read.
			string sBuff = null;
			int nCount = 0;
			int nSel;
			// Video
			comboVidDevice.Items.Clear();
			try
			{
				// A failure partway through enumeration keeps the names already added; only a
				// completely empty list triggers the message.
				m_objMGLiveSource.GetAvailableDeviceCount(out nCount, eMGDeviceType.eMediaVideoSource);
				for(int i=0;i<nCount;i++)
				{
					m_objMGLiveSource.GetDeviceName(i, out sBuff, eMGDeviceType.eMediaVideoSource);
					comboVidDevice.Items.Add(sBuff);
				}
			}
			catch(Exception)
			{
			}
			if(comboVidDevice.Items.Count == 0)
			{
				MessageBox.Show("No video capture device available", "MGLiveSource Broadcasting Demo");
			}
			else
			{
				// Preselects the device the source already holds; if that name is not in the list,
				// the first entry is used.
				m_objMGLiveSource.GetDevice(ref sBuff, eMGDeviceType.eMediaVideoSource);
				nSel = comboVidDevice.Items.IndexOf(sBuff);
				if(nSel >= 0)
					comboVidDevice.SelectedIndex = nSel;
				else
					comboVidDevice.SelectedIndex = 0;
			}

			// Audio #1
			comboAudDevice.Items.Clear();
			// nCount is reset so a failed count call for this device type cannot reuse the
			// previous type's count.
			nCount = 0;
			try
			{
				m_objMGLiveSource.GetAvailableDeviceCount(out nCount, eMGDeviceType.eMediaAudioSource);
				for(int i=0;i<nCount;i++)
				{
					m_objMGLiveSource.GetDeviceName(i, out sBuff, eMGDeviceType.eMediaAudioSource);
					comboAudDevice.Items.Add(sBuff);
				}
			}
			catch(Exception)
			{
			}
			if(comboAudDevice.Items.Count == 0)
			{
				MessageBox.Show("No audio capture device available", "MGLiveSource Broadcasting Demo");
			}
			else
			{
				m_objMGLiveSource.GetDevice(ref sBuff, eMGDeviceType.eMediaAudioSource);
				nSel = comboAudDevice.Items.IndexOf(sBuff);
				if(nSel >= 0)
					comboAudDevice.SelectedIndex = nSel;
				else
					comboAudDevice.SelectedIndex = 0;
			}

			// Audio #2
			comboAudDevice2.Items.Clear();
			nCount = 0;
			try
			{
				m_objMGLiveSource.GetAvailableDeviceCount(out nCount, eMGDeviceType.eMediaAudioSource2);
				for(int i=0;i<nCount;i++)
				{
					m_objMGLiveSource.GetDeviceName(i, out sBuff, eMGDeviceType.eMediaAudioSource2);
					comboAudDevice2.Items.Add(sBuff);
				}
			}
			catch(Exception)
			{
			}
			// The second audio slot is optional: an empty list raises no message, and an unknown
			// current device selects the last entry instead of the first.
			if(comboAudDevice2.Items.Count > 0)
			{
				m_objMGLiveSource.GetDevice(ref sBuff, eMGDeviceType.eMediaAudioSource2);
				nSel = comboAudDevice2.Items.IndexOf(sBuff);
				if(nSel >= 0)
					comboAudDevice2.SelectedIndex = nSel;
				else
					comboAudDevice2.SelectedIndex = comboAudDevice2.Items.Count-1;
			}
			// Audio #3
			comboAudDevice3.Items.Clear();
			nCount = 0;
			try
			{
				m_objMGLiveSource.GetAvailableDeviceCount(out nCount, eMGDeviceType.eMediaAudioSource3);
				for(int i=0;i<nCount;i++)
				{
					m_objMGLiveSource.GetDeviceName(i, out sBuff, eMGDeviceType.eMediaAudioSource3);
					comboAudDevice3.Items.Add(sBuff);
				}
			}
			catch(Exception)
			{
			}
			// Same rule as the second slot: an optional list, and the last entry is used when the
			// current device is not found.
			if(comboAudDevice3.Items.Count > 0)
			{
				m_objMGLiveSource.GetDevice(ref sBuff, eMGDeviceType.eMediaAudioSource3);
				nSel = comboAudDevice3.Items.IndexOf(sBuff);
				if(nSel >= 0)
					comboAudDevice3.SelectedIndex = nSel;
				else
					comboAudDevice3.SelectedIndex = comboAudDevice3.Items.Count-1;
			}
		}

		// Update input list after change video device
		private void UpdateInputs()
		{
			// The combo stays disabled when no lines are found, so a device without inputs leaves
			// it empty and inert.
			comboInput.Enabled = false;
			comboInput.Items.Clear();

			// Enumerate lines
			int nCount = 0;
			Exception Err = null;
			try
			{
				// Err records failures but is never shown; the item count decides what happens
				// next.
				m_objMGLiveSource.GetLinesCount(out nCount, eMGDeviceType.eMediaVideoSource);
				for(int i=0;i<nCount;i++)
				{
					string sBuff;
					m_objMGLiveSource.GetLineName(i, out sBuff, eMGDeviceType.eMediaVideoSource);
					comboInput.Items.Add(sBuff);
				}
			}
			catch(Exception Exc)
			{
				Err = Exc;
			}
			if(comboInput.Items.Count <= 0)
				return;
			comboInput.Enabled = true;

			// Get selected line
			int nInput = 0;
			try
			{
				m_objMGLiveSource.GetLine(ref nInput, eMGDeviceType.eMediaVideoSource);
				// The line index from the source is used directly as the combo index, so the two
				// lists must share order; an out-of-range index throws and is caught below.
				comboInput.SelectedIndex = nInput;
			}
			catch(Exception Exc)
			{
				Err = Exc;
				return;
			}
		}

		// Update video format list after change video device
		private void UpdateVidFormats()	
		{
			comboFormatVid.Enabled = false;
			comboFormatVid.Items.Clear();

			// Enumerate formats
			try
			{
				int nCount = 0;
				m_objMGLiveSource.GetFormatCount(out nCount, eMGDeviceType.eMediaVideoSource);
				for(int i=0;i<nCount;i++)
				{
					string sBuff;
					m_objMGLiveSource.GetFormatName(i, out sBuff, eMGDeviceType.eMediaVideoSource);
					comboFormatVid.Items.Add(sBuff);
				}
			}
			catch(Exception)
			{
			}
			if(comboFormatVid.Items.Count <= 0)
				return;
			// "<Custom Format>" is always appended after the device formats, so its index is the
			// count of device formats.
			comboFormatVid.Items.Add("<Custom Format>");
			comboFormatVid.Enabled = true;

			// Get selected format
			int nIndex = 0;
			string sBuff2 = null;
			// Unlike the audio version, this call is not wrapped in a try, so a failure here
			// leaves the event that called it.
			m_objMGLiveSource.GetFormat(ref nIndex, ref sBuff2, eMGDeviceType.eMediaVideoSource);

			// An index of -1 means the current format is not one of the listed ones, so the
			// appended custom entry is selected instead.
			if(nIndex != -1)
			{
				comboFormatVid.SelectedIndex = nIndex;
			}
			else
			{
				// Not standard format
				comboFormatVid.SelectedIndex = comboFormatVid.Items.Count-1;
			}
		}

		// Update audio format list after change audio device
		private void UpdateAudFormats()	
		{
			comboFormatAud.Enabled = false;
			comboFormatAud.Items.Clear();

			// Enumerate formats
			try
			{
				int nCount = 0;
				m_objMGLiveSource.GetFormatCount(out nCount, eMGDeviceType.eMediaAudioSource);
				for(int i=0;i<nCount;i++)
				{
					string sBuff;
					m_objMGLiveSource.GetFormatName(i, out sBuff, eMGDeviceType.eMediaAudioSource);
					comboFormatAud.Items.Add(sBuff);
				}
			}
			catch(Exception)
			{
			}
			if(comboFormatAud.Items.Count <= 0)
				return;
			comboFormatAud.Enabled = true;

			// Get selected format
			int nIndex = 0;
			string sBuff2 = "";
			try
			{
				// If this throws, nIndex stays 0 and the first format is selected.
				m_objMGLiveSource.GetFormat(ref nIndex, ref sBuff2, eMGDeviceType.eMediaAudioSource);
			}
			catch(Exception)
			{
			}
			if(nIndex != -1)
			{
				comboFormatAud.SelectedIndex = nIndex;
			}
			else
			{
				// For a non-listed audio format the format name is assigned as text instead of
				// selecting an index.
				comboFormatAud.Text = sBuff2;
			}
		}

		private void comboVidDevice_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			string sBuff = null;

			try
			{
				// Changing the selection tries to switch the device at once; this also runs when
				// FillDevices or buttonClose_Click sets the index.
				m_objMGLiveSource.SetDevice(comboVidDevice.SelectedItem.ToString(), eMGDeviceType.eMediaVideoSource);
			}
			catch(Exception)
			{
				try
				{
					m_objMGLiveSource.GetDevice(ref sBuff, eMGDeviceType.eMediaVideoSource);
					// If setting the device fails, the selection is moved back to the device the
					// source still holds; if even that fails, index 0 is chosen when there is one.
					int nSel = comboVidDevice.FindStringExact(sBuff);
					if(nSel >= 0)
						comboVidDevice.SelectedIndex = nSel;
				}
				catch(Exception)
				{
					if(comboVidDevice.Items.Count > 0)
						comboVidDevice.SelectedIndex = 0;
				}
			}
			// Inputs and video formats are refreshed whether or not the switch worked, so the
			// lists match the device the source holds.
			UpdateInputs();
			UpdateVidFormats();
		}

		private void comboAudDevice_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			string sBuff = null;

			try
			{
				// Only the first audio slot reacts to selection changes; the second and third
				// slots are applied only in buttonInit_Click.
				m_objMGLiveSource.SetDevice(comboAudDevice.SelectedItem.ToString(), eMGDeviceType.eMediaAudioSource);
			}
			catch(Exception)
			{
				try
				{
					m_objMGLiveSource.GetDevice(ref sBuff, eMGDeviceType.eMediaAudioSource);
					int nSel = comboAudDevice.FindStringExact(sBuff);
					if(nSel >= 0)
						comboAudDevice.SelectedIndex = nSel;
				}
				catch(Exception)
				{
					comboAudDevice.SelectedIndex = 0;
				}
			}
			UpdateAudFormats();
		}

		private void comboInput_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			try
			{
				// If the source rejects the line, the list is reloaded from the source, which also
				// moves the selection back to the line the source reports.
				m_objMGLiveSource.SetLine(comboInput.SelectedIndex, eMGDeviceType.eMediaVideoSource);
			}
			catch(Exception)
			{
				// UpdateInputs sets SelectedIndex, which can re-enter this handler once with the
				// index the source reported.
				UpdateInputs();
			}
		}

		private void buttonInit_Click(object sender, System.EventArgs e)
		{
			// Any running session, including the network sink, is torn down before the new device
			// settings are applied.
			CloseDevice();


			// Intialize devices
			try
			{
        // Video device
				m_objMGLiveSource.SetDevice(comboVidDevice.SelectedItem.ToString(), eMGDeviceType.eMediaVideoSource);

        // Video Format
        if (comboFormatVid.Items.Count > 0)
				{
					// The reference comparison works because the item was added from the same
					// string literal, and C# interns literals into one instance.
					if(comboFormatVid.SelectedItem == (object)"<Custom Format>")
					{
						MG_AUD_PROPS audProps = new MG_AUD_PROPS();
						// The audio props argument is an empty struct; only the video props from
						// m_formFormat matter for the video source.
						m_objMGLiveSource.SetCustomFormat(ref m_formFormat.m_vidProps, ref audProps, eMGDeviceType.eMediaVideoSource);
					}
					else
					{
						m_objMGLiveSource.SetFormat(comboFormatVid.SelectedIndex, eMGDeviceType.eMediaVideoSource);
					}
				}
        // Video input
				if(comboInput.Items.Count > 0)
					m_objMGLiveSource.SetLine(comboInput.SelectedIndex, eMGDeviceType.eMediaVideoSource);

			}
			catch(Exception Exc)
			{
				// A video failure aborts the whole initialisation before the audio devices are
				// touched and before InitLiveSource runs.
				MessageBox.Show("Error select '"+comboVidDevice.Text+"' video device:\n"+Exc.ToString(), "MGLiveSource Broadcasting Demo");
				return;
			}
			try
			{
				// Audio #1 device
				if(comboAudDevice.SelectedIndex >= 0)
				{
					m_objMGLiveSource.SetDevice(comboAudDevice.SelectedItem.ToString(), eMGDeviceType.eMediaAudioSource);

          // Audio #1 format
          if (comboFormatAud.Items.Count > 0)
					{
						// The audio format index is applied only together with its device, and
						// only when a first audio device is selected.
						m_objMGLiveSource.SetFormat(comboFormatAud.SelectedIndex, eMGDeviceType.eMediaAudioSource);
					}
				}
			}
			catch(Exception Exc2)
			{
				// Like a video failure, a first-audio failure ends the method before
				// InitLiveSource.
				MessageBox.Show("Error select '"+comboAudDevice.SelectedItem.ToString()+"' audio device:\n"+Exc2.ToString(), "MGLiveSource Broadcasting Demo");
				return;
			}
			try
			{
				// Audio #2 device
				if(comboAudDevice2.SelectedIndex >= 0)
				{
					m_objMGLiveSource.SetDevice(comboAudDevice2.SelectedItem.ToString(), eMGDeviceType.eMediaAudioSource2);
				}
			}
			catch(Exception Exc2)
			{
				// The second and third audio device errors are reported but do not abort
				// initialisation, unlike the first audio device.
				MessageBox.Show("Error select '"+comboAudDevice2.SelectedItem.ToString()+"' second audio device:\n"+Exc2.ToString(), "MGLiveSource Broadcasting Demo");
			}
			try
			{
				// Audio #3 device
				if(comboAudDevice3.SelectedIndex >= 0)
				{
					m_objMGLiveSource.SetDevice(comboAudDevice3.SelectedItem.ToString(), eMGDeviceType.eMediaAudioSource3);
				}
			}
			catch(Exception Exc2)
			{
				MessageBox.Show("Error select '"+comboAudDevice3.SelectedItem.ToString()+"' third audio device:\n"+Exc2.ToString(), "MGLiveSource Broadcasting Demo");
			}

			// Initialize live source
			InitLiveSource();
		}

		private void InitLiveSource()
		{
			// Initialize MLLive object
			try
			{
				// Audio preview is set from the checkbox before Init, so the source starts with
				// that choice already in place.
				m_objMGLiveSource.EnableAudio(0, checkBoxAudio.Checked ? 1 : 0);

				object wnd = new object();
				// A plain object is passed as the window argument, and the second argument names
				// this instance.
				m_objMGLiveSource.Init(wnd, "MG Live Source");
        m_objMGLiveSource.Start(0);
			}
			catch(Exception Exc)
			{
				MessageBox.Show("Error Initialize MGLiveSource object:\n"+Exc.ToString(), "MGLiveSource Broadcasting Demo");
				// On failure the device controls stay enabled, so the user can change settings and
				// press Init again.
				return;
			}

			// Update "Network Broadcast" panel
			buttonInit.Enabled = false;
			buttonClose.Enabled = true;
			comboVidDevice.Enabled = false;
			comboAudDevice.Enabled = false;
			comboAudDevice2.Enabled = false;
			comboAudDevice3.Enabled = false;
			comboFormatVid.Enabled = false;
			comboFormatAud.Enabled = false;
			comboInput.Enabled = false;
			buttonStart.Enabled = true;
			buttonStop.Enabled = false;
			// The network and capture groups are usable only while the source runs; CloseDevice
			// disables capture again.
			groupBoxNetwork.Enabled = true;
			checkRegisterVSources.Enabled = false;

			groupBoxCapture.Enabled = true;
			buttonStartCap.Enabled = true;
			buttonStopCap.Enabled = false;
			buttonSwitchCap.Enabled = false;
			// Checking DV by default raises OptionDV_CheckedChanged, which fills the capture codec
			// lists when m_objDVCapture exists.
			if(!OptionDV.Checked && !OptionAVI.Checked && !OptionASF.Checked && !OptionMg.Checked) OptionDV.Checked = true;

			timerVU.Enabled = true;
			// Update codecs and format lists
			InitASFCapture();
			// Called directly so the audio format list is rebuilt even when filling the codec list
			// raised no selection change, for example when the stored codec name was not found.
			comboAudCodec_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void buttonClose_Click(object sender, System.EventArgs e)
		{
			groupBoxNetwork.Enabled = false;
			CloseDevice();
			// Re-running the video device handler against the closed source refreshes the input
			// and format lists for the next Init.
			comboVidDevice_SelectedIndexChanged(sender, e);
		}

		private void buttonSave_Click(object sender, System.EventArgs e)
		{
			if(saveFileLive.ShowDialog(this) == DialogResult.OK)
			{
				try
				{
					// Writes the source's current device and format configuration, not the form's
					// unapplied combo selections.
					m_objMGLiveSource.SaveConfigToFile(saveFileLive.FileName);
				}
				catch(Exception Exc)
				{
					MessageBox.Show("Error save config:\n"+Exc.ToString(), "MGLiveSource Broadcasting Demo");
				}
			}
		}

		private void buttonLoad_Click(object sender, System.EventArgs e)
		{
			if(openFileLive.ShowDialog(this) == DialogResult.OK)
			{
				try
				{
					// After loading, the lists are re-read from the source so they show the loaded
					// settings, and the source is started without first going through CloseDevice;
					// any error here is dropped silently.
					m_objMGLiveSource.LoadConfig(openFileLive.FileName, 0);
					FillDevices();
					UpdateVidFormats();
					UpdateInputs();
					UpdateAudFormats();
					InitLiveSource();
				}
				catch(Exception)
				{
				}
			}
		}

		private void checkRegisterVSources_CheckedChanged(object sender, System.EventArgs e)
		{
			try
			{
				// Registration on or off under the name "MGLive"; errors are ignored, so the
				// checkbox can show a state that did not take effect.
				m_objMGLiveSource.RegisterAVSources(checkRegisterVSources.Checked ? 1 : 0, "MGLive");
			}
			catch(Exception)
			{
			}
		}

		// Stop capturing and close capture library
		private void CloseDevice()
		{
			groupBoxNetwork.Enabled = false;
			// The sink is stopped in its own try so that a sink error cannot keep the source from
			// closing.
			try
			{
				// Stop network broadcasting
				m_objWMVSink.Stop();
				m_objWMVSink.Close();
			}
			catch(Exception)
			{
			}
			// Update panels
			try
			{
				// The panels are reset only if Close succeeds, because the UI updates follow it
				// inside the same try.
				m_objMGLiveSource.Close();
				buttonInit.Enabled = true;
				buttonClose.Enabled = false;
				comboVidDevice.Enabled = true;
				comboAudDevice.Enabled = true;
				comboAudDevice2.Enabled = true;
				comboAudDevice3.Enabled = true;
				comboFormatVid.Enabled = true;
				comboFormatAud.Enabled = true;
				comboInput.Enabled = true;
				buttonStart.Enabled = false;
				buttonStop.Enabled = false;
				groupBoxNetwork.Enabled = true;
				labelRec.Visible = false;
				// Bringing the hidden label to the front keeps its z-order ahead of the preview
				// when it is shown again.
				labelRec.BringToFront();
				timerVU.Enabled = true;
				checkRegisterVSources.Enabled = true;
				groupBoxCapture.Enabled = false;
			}
			catch(Exception)
			{
			}
		}


		// Fill formats / codecs lists
		private void InitASFCapture()
		{
			string sBuff = null;

			// The network group stays disabled while the lists are rebuilt; on a sink init failure
			// it remains disabled because of the early return.
			groupBoxNetwork.Enabled = false;

			try
			{
				m_objWMVSink.Close();
				// The sink is closed and then bound to the live source again, so the codec queries
				// below reflect the current source.
				m_objWMVSink.Init(m_objMGLiveSource, "MG ASF Capture");
			}
			catch(Exception)
			{
				MessageBox.Show("Error intialize MG WMV Sink", "MGLiveSource Broadcasting Demo");
				return;
			}
			// Video codec
			comboVidCodec.Items.Clear();
			int nTest = 0;
			Exception Err = null;
			try
			{
				int nCount = 0;
				m_objWMVSink.GetWMVCodecCount(ref nCount);
				for(int i=0;i<nCount;i++)
				{
					m_objWMVSink.GetWMVCodecName(i, ref sBuff);
					comboVidCodec.Items.Add(sBuff);
				}
			}
			catch(Exception NewErr)
			{
				Err = NewErr;
			}
			
			if(comboVidCodec.Items.Count == 0)
			{
				MessageBox.Show("No Windows Media Video codecs available", "MGLiveSource Broadcasting Demo");
			}
			else
			{
				try
				{
					ASF_PROPS stProps;
					m_objWMVSink.GetASFProps(out stProps);
					// The codec stored in the sink's properties is selected when present; if it is
					// not found, nothing is selected.
					nTest = comboVidCodec.FindStringExact(stProps.bsVideoCodecName );
					if(nTest >= 0)
						comboVidCodec.SelectedIndex = nTest;
					// The stored bitrate is in bits and is shown in Kb/sec using integer division,
					// for example 614400 / 1024 = 600 and 700000 / 1024 = 683.
					numericBitrate.Value = (stProps.nBitrate / 1024);
				}
				catch(Exception NewErr)
				{
					Err = NewErr;
					comboVidCodec.SelectedIndex = 0;
				}
			}
    
			// Audio codec
			comboAudCodec.Items.Clear();
			try
			{
				int nCount = 0;
				m_objWMVSink.GetWMACodecCount(ref nCount);
				for(int i=0;i<nCount;i++)
				{
					m_objWMVSink.GetWMACodecName(i, ref sBuff);
					comboAudCodec.Items.Add(sBuff);
				}
			}
			catch(Exception NewErr)
			{
				Err = NewErr;
			}
			if(comboAudCodec.Items.Count == 0)
			{
				MessageBox.Show("No Windows Media Audio codecs available", "MGLiveSource Broadcasting Demo");
			}
			else
			{
				try
				{
					ASF_PROPS stProps;
					m_objWMVSink.GetASFProps(out stProps);
					// Selecting the stored audio codec raises comboAudCodec_SelectedIndexChanged,
					// which fills the audio format list for that codec.
					nTest = comboAudCodec.FindStringExact(stProps.bsAudioCodecName);
					if(nTest >= 0)
						comboAudCodec.SelectedIndex = nTest;
				}
				catch(Exception NewErr)
				{
					Err = NewErr;
					comboAudCodec.SelectedIndex = 0;
				}
			}

			groupBoxNetwork.Enabled = true;
		}

		// Fill format list
		private void FillAudioFormatsCodecs()
		{
			string sBuff = null;

			comboAudFormat.Items.Clear();
			// Formats are listed per codec index, so this list must be rebuilt whenever the audio
			// codec changes; an index of -1 is passed through as it is.
			int nAudioCodec = comboAudCodec.SelectedIndex;

			int nCount = 0;
			Exception Err = null;
			try
			{
				m_objWMVSink.GetWMAFormatCount(nAudioCodec, ref nCount);
				for(int i=0;i<nCount;i++)
				{
					m_objWMVSink.GetWMAFormatName(nAudioCodec, i, ref sBuff);
					comboAudFormat.Items.Add(sBuff);
				}
			}
			catch(Exception NewErr)
			{
				Err = NewErr;
			}
			if(comboAudFormat.Items.Count == 0)
			{
				MessageBox.Show("No Windows Media Audio Codec formats", "MGLiveSource Broadcasting Demo");
				return;
			}
			// Audio format
			try
			{
				ASF_PROPS stProps;
				m_objWMVSink.GetASFProps(out stProps);
				// Keeps the previously stored audio format when the new codec offers it; otherwise
				// the first format is chosen.
				int nTest = comboAudFormat.FindStringExact(stProps.bsAudioFormat);
				if(nTest >= 0)
					comboAudFormat.SelectedIndex = nTest;
				else
					comboAudFormat.SelectedIndex = 0;
			}
			catch(Exception NewErr)
			{
				Err = NewErr;
				comboAudFormat.SelectedIndex = 0;
			}
		}

		private void comboAudCodec_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			FillAudioFormatsCodecs();
		}

		// Start network broadcasting
		private void buttonStart_Click(object sender, System.EventArgs e)
		{
      // At least one delivery method must be checked; HTTP and push to a server URL can both be
      // active at once.
      bool bNetwork = checkBoxHTTP.Checked || checkBoxMMS.Checked;
			if(!bNetwork)
			{
				MessageBox.Show("Select HTTP or MMS Streaming before start", "MGLiveSource Broadcasting Demo");
				return;
			}
			try
			{
				// The sink is closed before new properties are written and is re-initialised
				// against the source after them, so the settings take effect on Init.
				m_objWMVSink.Close();
				ASF_PROPS stProps;
				m_objWMVSink.GetASFProps(out stProps);
				// A chosen profile file replaces the codec, bitrate and format choices, and those
				// fields keep the values read back from the sink.
				if(checkBoxProfile.Checked && openFilePRX.FileName != "")
				{
					stProps.bsASFProfile = openFilePRX.FileName;
				}
				else
				{
					stProps.bsVideoCodecName = comboVidCodec.SelectedItem.ToString();
					// Kb/sec from the control is turned into bits per second, for example 600
					// gives 614400.
					stProps.nBitrate = ((int)numericBitrate.Value * 1024);
					stProps.bsAudioCodecName = comboAudCodec.SelectedItem.ToString();
					stProps.bsAudioFormat = comboAudFormat.SelectedItem.ToString();
					stProps.nFlags = ASF_FLAGS.ASF_FLAGS_AUDIO_INTERVALS;
				}
				m_objWMVSink.SetASFProps(ref stProps);
				PUBLISH_PROPS stPublish = new PUBLISH_PROPS();
				// The publish flags are Int16 values, 1 for on and 0 for off, taken from the two
				// checkboxes.
				stPublish.bHTTPStreaming = (Int16)(checkBoxHTTP.Checked ? 1 : 0);
				stPublish.nHTTPPort = (int)numericPort.Value;
				stPublish.bPushStreaming = (Int16)(checkBoxMMS.Checked ? 1 : 0);
				stPublish.bsServerURL = textServerURL.Text;
				m_objWMVSink.SetPublishProps(ref stPublish);
				m_objWMVSink.Init(m_objMGLiveSource, "MG ASF Capture");
				// Starts the broadcast; the label and button changes below run even when the catch
				// has shown an error.
				m_objWMVSink.Start(1);
			}
			catch(Exception Exc)
			{
				MessageBox.Show("Error start streaming:\n\n"+Exc.ToString(), "MGLiveSource Broadcasting Demo");
			}
			buttonStart.Enabled = false;
			labelRec.Visible = true;
			// SendToBack followed by BringToFront moves the label to the top of the preview
			// panel's z-order.
			labelRec.SendToBack();
      labelRec.BringToFront();
      buttonStop.Enabled = true;
			buttonStart.Enabled = false;
		}



		private void buttonSwitch_Click(object sender, System.EventArgs e)
		{
			MLCAPTUREASFLib.MG_CAPTURE_STAT	stStat = new MLCAPTUREASFLib.MG_CAPTURE_STAT();

			try
			{
				m_objWMVSink.SwitchToNext("", ref stStat);
			}
			catch(Exception)
			{
				throw;
			}
		}

		// Stop network broadcasting
		private void buttonStop_Click(object sender, System.EventArgs e)
		{
			// Not wrapped in a try, unlike the same calls in CloseDevice and Form1_FormClosed.
			m_objWMVSink.Stop();
			m_objWMVSink.Close();
			groupBoxNetwork.Enabled = true;
			labelRec.Visible = false;
			labelRec.BringToFront();
			buttonStop.Enabled = false;
			buttonStart.Enabled = true;
			buttonSwitch.Enabled = false;
		}

		private void buttonBitmap_Click(object sender, System.EventArgs e)
		{
			try
			{
				int dwHandle = 0;
				// The frame comes back as a GDI bitmap handle stored in an int.
				m_objMGLiveSource.CaptureVideoFrame(ref dwHandle, eMGCaptureFields.eCaptureOddField);
				// Image.FromHbitmap copies the pixels into a managed Bitmap, so the GDI handle
				// still has to be freed with DeleteObject below.
				Bitmap bmSnapShot = Image.FromHbitmap(new IntPtr(dwHandle));
				SaveFileDialog saveFile = new SaveFileDialog();
				saveFile.Filter = "BMP Files (*.bmp)|*.bmp";
				saveFile.DefaultExt = ".bmp";
				if (saveFile.ShowDialog(this) == DialogResult.OK) 
				{
					bmSnapShot.Save(saveFile.FileName, System.Drawing.Imaging.ImageFormat.Bmp);
				}
				// The handle is freed whether or not the user saved the image.
				DeleteObject(new IntPtr(dwHandle));
			}
			catch(Exception)
			{
			}
		}

		private void checkBoxProfile_CheckedChanged(object sender, EventArgs e)
		{
			// The file name is cleared first, so a profile chosen earlier is not reused after the
			// box is unchecked and checked again.
			openFilePRX.FileName = "";
			if(checkBoxProfile.Checked)
			{
				if(openFilePRX.ShowDialog(this) != DialogResult.OK)
				{
					// Cancelling the dialog unchecks the box, which re-enters this handler on the
					// unchecked branch and re-enables the manual codec controls.
					checkBoxProfile.Checked = false;
				}
				else
				{
					comboVidCodec.Enabled = false;
					comboAudCodec.Enabled = false;
					comboAudFormat.Enabled = false;
					numericBitrate.Enabled = false;
				}
			}
			else
			{
				comboVidCodec.Enabled = true;
				comboAudCodec.Enabled = true;
				comboAudFormat.Enabled = true;
				numericBitrate.Enabled = true;
			}
		}


		private void comboFormatVid_SelectedIndexChanged(object sender, EventArgs e)
		{
			// The Focused test limits the custom-format dialog to user selections; programmatic
			// selection in UpdateVidFormats does not open it.
			if(comboFormatVid.Focused && comboFormatVid.SelectedIndex >= 0)
			{
				// Text was selected, "Custom format"
				if(comboFormatVid.SelectedItem == (object)"<Custom Format>")
				{
					try
					{
						// Set current device
						m_objMGLiveSource.SetDevice(comboVidDevice.SelectedItem.ToString(), eMGDeviceType.eMediaVideoSource);

						// Get current format
						int nIndex = 0;
						MG_AUD_PROPS audProps = new MG_AUD_PROPS();
						// Loads the device's current video properties into m_formFormat.m_vidProps
						// so the dialog opens with them; the edited values stay there for
						// buttonInit_Click.
						m_objMGLiveSource.GetCurFormatProps(ref nIndex, ref m_formFormat.m_vidProps, ref audProps, eMGDeviceType.eMediaVideoSource);

						// Show custom formatform
						if(m_formFormat.ShowDialog(this) == DialogResult.OK)
						{
							// Set new format
							m_objMGLiveSource.SetCustomFormat(ref m_formFormat.m_vidProps, ref audProps, eMGDeviceType.eMediaVideoSource);
						}
					}
					catch(Exception Exc)
					{
						MessageBox.Show("Error set custom format:\n"+Exc.ToString(), "MGLiveSource Broadcasting Demo");
					}
				}
			}
		}

		private void OptionDV_CheckedChanged(object sender, EventArgs e)
		{
			// CheckedChanged fires on both the option being checked and the one being unchecked,
			// so only the newly checked option rebuilds the lists.
			if(OptionDV.Checked && m_objDVCapture != null)
			{
				comboVidCodecCap.Items.Clear();
				// These six entries are fixed, and StartCapture maps indexes 0 to 5 to DV encode
				// types in this same order, so both lists must change together.
				comboVidCodecCap.Items.Add("MS DVSD Codec");
				comboVidCodecCap.Items.Add("AlnoDex DVSD Codec");
				comboVidCodecCap.Items.Add("AlnoDex DVCPRO 25 Codec");
				comboVidCodecCap.Items.Add("AlnoDex DVCPRO 50 Codec");
				comboVidCodecCap.Items.Add("AlnoDex DVCPRO HD 720 (NTSC) Codec");
				comboVidCodecCap.Items.Add("AlnoDex DVCPRO HD 1080 (PAL) Codec");
				comboVidCodecCap.SelectedIndex = 0;
				comboAudCodecCap.Items.Clear();
				comboAudCodecCap.Items.Add("LPCM");
				comboAudCodecCap.SelectedIndex = 0;
				comboAudFormatCap.Enabled = false;
				// DV takes no audio format or bitrate, so both controls are disabled and the
				// MGCap-only controls are cleared.
				numericRateCap.Enabled = false;
				DisableMGCaptureControls();
			}
		}

		private void OptionAVI_CheckedChanged(object sender, EventArgs e)
		{
			if(OptionAVI.Checked && m_objAVICapture != null)
			{
				m_objAVICapture.Close();
				// Capture is bound to the live source before codecs are enumerated, so the lists
				// reflect the current source.
				m_objAVICapture.Init(m_objMGLiveSource, "AVI Capture");
				comboVidCodecCap.Items.Clear();
				int nCount = 0;
				string sBuff = string.Empty;
				m_objAVICapture.GetVideoCodecCount(ref nCount);
				for(int i=0;i<nCount;i++)
				{
					m_objAVICapture.GetVideoCodecName(i, ref sBuff);
					comboVidCodecCap.Items.Add(sBuff);
				}
				if(comboVidCodecCap.Items.Count > 0)
					comboVidCodecCap.SelectedIndex = 0;
				nCount = 0;
				sBuff = string.Empty;
				m_objAVICapture.GetAudioCodecCount(ref nCount);
				comboAudCodecCap.Items.Clear();
				for(int i=0;i<nCount;i++)
				{
					m_objAVICapture.GetAudioCodecName(i, ref sBuff);
					comboAudCodecCap.Items.Add(sBuff);
				}
				if(comboAudCodecCap.Items.Count > 0)
					comboAudCodecCap.SelectedIndex = 0;
				comboAudFormatCap.Enabled = true;
				// Bitrate is disabled for AVI; the audio format index chosen in comboAudFormatCap
				// is applied at start instead.
				numericRateCap.Enabled = false;
				DisableMGCaptureControls();
			}

		}

		private void OptionASF_CheckedChanged(object sender, EventArgs e)
		{
			if(OptionASF.Checked && m_objASFCapture != null)
			{
				comboVidCodecCap.Items.Clear();
				int nCount = 0;
				string sBuff = string.Empty;
				// Unlike the AVI and MGCap options, the ASF object is not re-initialised before
				// its codec lists are read.
				m_objASFCapture.GetWMVCodecCount(ref nCount);
				for(int i=0;i<nCount;i++)
				{
					m_objASFCapture.GetWMVCodecName(i, ref sBuff);
					comboVidCodecCap.Items.Add(sBuff);
				}
				if(comboVidCodecCap.Items.Count > 0)
					comboVidCodecCap.SelectedIndex = 0;
				nCount = 0;
				sBuff = string.Empty;
				m_objASFCapture.GetWMACodecCount(ref nCount);
				comboAudCodecCap.Items.Clear();
				for(int i=0;i<nCount;i++)
				{
					m_objASFCapture.GetWMACodecName(i, ref sBuff);
					comboAudCodecCap.Items.Add(sBuff);
				}
				if(comboAudCodecCap.Items.Count > 0)
					comboAudCodecCap.SelectedIndex = 0;
				comboAudFormatCap.Enabled = true;
				// ASF is the only file option whose bitrate control is enabled; StartCapture
				// multiplies it by 1024.
				numericRateCap.Enabled = true;
				DisableMGCaptureControls();
			}

		}

		private void OptionMpeg_CheckedChanged(object sender, EventArgs e)
		{
			if(OptionMg.Checked && m_objMGCapture != null)
			{
				m_objMGCapture.Close();
				m_objMGCapture.EnableVideo(0, 0);
				m_objMGCapture.EnableAudio(0, 0);
				// Video and audio are switched off before Init on a freshly closed object; the
				// following enumeration depends on Init having run.
				m_objMGCapture.Init(m_objMGLiveSource, "MG Capture");
				try
				{
					comboBoxCapFormat.Items.Clear();
					int nCount = 0;
					string sFileFormat = "";
					string sFileExt = "";
					m_objMGCapture.FileFormatGetCount(out nCount);
					for(int i=0;i<nCount;i++)
					{
						m_objMGCapture.FileFormatGetName(i, out sFileFormat, out sFileExt);
						comboBoxCapFormat.Items.Add(sFileFormat);
					}
					if(comboBoxCapFormat.Items.Count > 0)
						comboBoxCapFormat.SelectedIndex = 0;

					comboAudCodecCap.Items.Clear();
					m_objMGCapture.AudioCodecGetCount(out nCount);
					for(int i=0;i<nCount;i++)
					{
						m_objMGCapture.AudioCodecGetName(i, out sFileFormat);
						comboAudCodecCap.Items.Add(sFileFormat);
					}
					if(comboAudCodecCap.Items.Count > 0)
						comboAudCodecCap.SelectedIndex = 0;
					comboVidCodecCap.Items.Clear();
					m_objMGCapture.VideoCodecGetCount(out nCount);
					for(int i=0;i<nCount;i++)
					{
						m_objMGCapture.VideoCodecGetName(i, out sFileFormat);
						comboVidCodecCap.Items.Add(sFileFormat);
					}
					if(comboVidCodecCap.Items.Count > 0)
						comboVidCodecCap.SelectedIndex = 0;
					comboAudFormatCap.Enabled = false;
					numericRateCap.Enabled = false;
					// Any failure in the enumeration leaves the MGCap controls in their previous
					// enabled state with partial lists.
					EnableMGCaptureControls();
				}
				catch(Exception)
				{
					
				}
			}

		}

		private void comboBoxCapFormat_SelectedIndexChanged(object sender, EventArgs e)
		{
			try
			{
				int nCount = 0;
				string sFileFormat = "";
				// Codec lists depend on the container, so the format is applied first and both
				// codec lists are rebuilt from it.
				m_objMGCapture.FileFormatSet(comboBoxCapFormat.SelectedItem.ToString());
				comboAudCodecCap.Items.Clear();
				m_objMGCapture.AudioCodecGetCount(out nCount);
				for(int i=0;i<nCount;i++)
				{
					m_objMGCapture.AudioCodecGetName(i, out sFileFormat);
					comboAudCodecCap.Items.Add(sFileFormat);
				}
				if(comboAudCodecCap.Items.Count > 0)
					comboAudCodecCap.SelectedIndex = 0;
				comboVidCodecCap.Items.Clear();
				m_objMGCapture.VideoCodecGetCount(out nCount);
				for(int i=0;i<nCount;i++)
				{
					m_objMGCapture.VideoCodecGetName(i, out sFileFormat);
					comboVidCodecCap.Items.Add(sFileFormat);
				}
				if(comboVidCodecCap.Items.Count > 0)
					comboVidCodecCap.SelectedIndex = 0;
			}
			catch(Exception Exc)
			{
				MessageBox.Show("Can't select this format:\n"+Exc.ToString(), "MGLiveSource Broadcasting Demo");
			}
		}

		private void FillASFFormatList()
		{
			int nCount = 0;
			int nAudioCodec = 0;
			string sBuff = string.Empty;

			comboAudFormatCap.Items.Clear();
			ASF_PROPS stProps = new ASF_PROPS();
			nAudioCodec = comboAudCodecCap.SelectedIndex;
			// A default struct is written first, then the audio codec name is set and written
			// again, so the format count below is read for that codec.
			m_objASFCapture.SetASFProps(ref stProps);
			stProps.bsAudioCodecName = comboAudCodecCap.Text;
			m_objASFCapture.SetASFProps(ref stProps);
			// Formats are looked up by the codec's combo index, which must match the library's
			// codec order.
			m_objASFCapture.GetWMAFormatCount(nAudioCodec, ref nCount);

			for(int i=0;i<nCount;i++)
			{
				m_objASFCapture.GetWMAFormatName( nAudioCodec, i, ref sBuff);
				comboAudFormatCap.Items.Add(sBuff);
			}
			if(comboAudFormatCap.Items.Count > 0)
				comboAudFormatCap.SelectedIndex = 0;
		}

		private void FillAVIFormatList()
		{
			int nCount = 0;
			int nAudioCodec = 0;
			string sBuff = string.Empty;

			comboAudFormatCap.Items.Clear();
			// "<Uncompressed>" is a list entry, not a codec name, so it is sent as an empty codec
			// name.
			if(comboAudCodecCap.Text == "<Uncompressed>")
				m_objAVICapture.SetAudioCodec("");
			else
			{
				m_objAVICapture.SetAudioCodec(comboAudCodecCap.Text);
			}
			try
			{
				// If the format count cannot be read, nCount stays 0 and the format list is left
				// empty.
				m_objAVICapture.GetAudioFormatCount(ref nCount);
			}
			catch
			{
			}
			for(int i=0;i<nCount;i++)
			{
				m_objAVICapture.GetAudioFormatName( i, ref sBuff);
				comboAudFormatCap.Items.Add(sBuff);
			}
			if(comboAudFormatCap.Items.Count > 0)
				comboAudFormatCap.SelectedIndex = 0;
		}

		private void comboAudCodecCap_SelectedIndexChanged(object sender, EventArgs e)
		{
			// The DV option has no audio format list, so it has no branch here.
			if(OptionASF.Checked)
				FillASFFormatList();
			else if(OptionMg.Checked)
				m_objMGCapture.AudioCodecSet(comboAudCodecCap.SelectedItem.ToString());
			else if(OptionAVI.Checked)
				FillAVIFormatList();
		}

		private void buttonStartCap_Click(object sender, EventArgs e)
		{
			SaveFileDialog saveFile = new SaveFileDialog();
			if(OptionASF.Checked)
			{
				saveFile.DefaultExt = ".asf";
				saveFile.Filter = "Windows Media Files (*.asf, *.wmv)|*.asf;*.wmv|All Files|*.*";
			}
			else if(OptionMg.Checked)
			{
				string sName, sExt;
				m_objMGCapture.GetProperties("name", out sName);
				m_objMGCapture.GetProperties("file-ext", out sExt);
				// The filter is built from the capture object's properties; for example, a name
				// "X" with extension ".ext" gives "X|*.ext|All Files|*.*".
				saveFile.Filter = sName+"|*"+sExt+"|All Files|*.*";
				saveFile.DefaultExt = sExt;
			}
			else
			{
				// DV also ends up in this branch, so a DV capture is offered the AVI file filter.
				saveFile.DefaultExt = ".avi";
				saveFile.Filter = "AVI Files (*.avi)|*.avi|All Files|*.*";
			}
			if(saveFile.ShowDialog(this) == DialogResult.OK)
			{
				StartCapture(saveFile.FileName);
			}
		}

		private void StartCapture(string fileName)
		{
			try
			{
				if(OptionDV.Checked)
				{
					// DV, ASF and AVI are closed and re-bound to the live source on each start;
					// MGCap keeps the Init done when its option was checked.
					m_objDVCapture.Close();
					m_objDVCapture.Init(m_objMGLiveSource, "DV Capture");
					// The combo index selects the encode type in the order OptionDV_CheckedChanged
					// added the names, from index 0 to index 5.
					if(comboVidCodecCap.SelectedIndex == 0)
						m_objDVCapture.SetDVEncodeType(DVCAPTURELib.eDVEncodeType.eDVProcessingMS, 0);
					else if(comboVidCodecCap.SelectedIndex == 1)
						m_objDVCapture.SetDVEncodeType(DVCAPTURELib.eDVEncodeType.eDVProcessing25, 0);
					else if(comboVidCodecCap.SelectedIndex == 2)
						m_objDVCapture.SetDVEncodeType(DVCAPTURELib.eDVEncodeType.eDVProcessing25_50, 0);
					else if(comboVidCodecCap.SelectedIndex == 3)
						m_objDVCapture.SetDVEncodeType(DVCAPTURELib.eDVEncodeType.eDVProcessing50, 0);
					else if(comboVidCodecCap.SelectedIndex == 4)
						m_objDVCapture.SetDVEncodeType(DVCAPTURELib.eDVEncodeType.eDVProcessingHD720, 0);
					else if(comboVidCodecCap.SelectedIndex == 5)
						m_objDVCapture.SetDVEncodeType(DVCAPTURELib.eDVEncodeType.eDVProcessingHD1080, 0);
					m_objDVCapture.SetFileName(fileName, 0);
          m_objDVCapture.Start(0);
				}
				else if(OptionASF.Checked)
				{
					m_objASFCapture.Close();
					m_objASFCapture.Init(m_objMGLiveSource, "ASF Capture");

					ASF_PROPS stProps = new ASF_PROPS();
					m_objASFCapture.GetASFProps(out stProps);
					stProps.bsVideoCodecName = comboVidCodecCap.Text;
					stProps.bsAudioCodecName = comboAudCodecCap.Text;
					stProps.bsAudioFormat = comboAudFormatCap.Text;
					// Kb/sec to bits per second, for example the default 1024 gives 1048576.
					stProps.nBitrate = ((int)numericRateCap.Value * 1024);
					m_objASFCapture.SetASFProps(ref stProps);
					m_objASFCapture.SetFileName(fileName, 0);
					m_objASFCapture.Start(0);
				}
				else if(OptionMg.Checked)
				{
					m_objMGCapture.SetFileName(fileName, 0);
					m_objMGCapture.Start(0);
				}
				else
				{
					m_objAVICapture.Close();
					m_objAVICapture.Init(m_objMGLiveSource, "AVI Capture");
					m_objAVICapture.SetVideoCodec(comboVidCodecCap.Text);
					m_objAVICapture.SetAudioCodec(comboAudCodecCap.Text == "<Uncompressed>" ? "" : comboAudCodecCap.Text);
					// The audio format is passed by combo index, which matches the order
					// GetAudioFormatName returned.
					m_objAVICapture.SetAudioFormat(comboAudFormatCap.SelectedIndex);
					m_objAVICapture.SetFileName(fileName, 0);
					m_objAVICapture.Start(0);
				}
				// The buttons and the capturing label change only after Start succeeds, because
				// they follow it inside the try.
				buttonStartCap.Enabled = false;
				buttonStopCap.Enabled = true;
				buttonSwitchCap.Enabled = true;
				labelCapturing.Visible = true;
			}
			catch(Exception Exc)
			{
				MessageBox.Show("Failed to start capturing:\n"+Exc.ToString(), "MGLiveSource Broadcasting Demo");
			}
		}

		private void buttonStopCap_Click(object sender, EventArgs e)
		{
			StopCapturing();
		}

		private void StopCapturing()
		{
			// The UI is reset before Stop is called, so it shows the stopped state even if Stop
			// throws.
			buttonStartCap.Enabled = true;
			buttonStopCap.Enabled = false;
			buttonSwitchCap.Enabled = false;
			labelCapturing.Visible = false;
			// Uses the same option order as StartCapture, so the object that was started is the
			// one stopped.
			if(OptionDV.Checked)
			{
				m_objDVCapture.Stop();
			}
			else if(OptionASF.Checked)
			{
				m_objASFCapture.Stop();
			}
			else if(OptionMg.Checked)
			{
				m_objMGCapture.Stop();
			}
			else
			{
				m_objAVICapture.Stop();
			}
		}

		private void buttonSwitchCap_Click(object sender, EventArgs e)
		{
      MLCAPTUREASFLib.MG_CAPTURE_STAT stAsfStat = new MLCAPTUREASFLib.MG_CAPTURE_STAT();
			AVICAPTURELib.MG_CAPTURE_STAT     stAviStat = new AVICAPTURELib.MG_CAPTURE_STAT();
			DVCAPTURELib.MG_CAPTURE_STAT      stDVStat = new DVCAPTURELib.MG_CAPTURE_STAT();
			// Each library defines its own MG_CAPTURE_STAT type, so one struct is prepared for
			// each; the MGCap call fills its struct through an out parameter.
			MGCAPTURELib.MG_CAPTURE_STAT      stStat;

			if(OptionASF.Checked)
			{
				m_objASFCapture.SwitchToNext("", ref stAsfStat);
			}
			else if(OptionAVI.Checked)
			{
				m_objAVICapture.SwitchToNext("", ref stAviStat);
			}
			else if(OptionDV.Checked)
			{
				m_objDVCapture.SwitchToNext("", ref stDVStat);
			}
			else
			{
				// The final branch covers MGCap; an empty string is passed as the name, as in
				// every other branch.
				m_objMGCapture.SwitchToNext("", out stStat);
			}
		}

		private void checkBoxAudio_CheckedChanged(object sender, EventArgs e)
		{
			try
			{
				m_objMGLiveSource.EnableAudio(0, checkBoxAudio.Checked ? 1 : 0);
				// Move info labels more near top
				labelCapturing.SendToBack();
				labelCapturing.BringToFront();
			}
			catch(Exception)
			{
			}
		}

		private void trackBarLeft_Scroll(object sender, EventArgs e)
		{
			try
			{
				// Channel 0 is the left slider and channel 1 the right; the slider value, from -60
				// to 30, is passed unchanged.
				m_objMGLiveSource.SetAudioGain(0, trackBarLeft.Value, 0);
			}
			catch(Exception)
			{
			}
		}

		private void trackBarRight_Scroll(object sender, EventArgs e)
		{
			try
			{
				m_objMGLiveSource.SetAudioGain(1, trackBarRight.Value, 0);
			}
			catch(Exception)
			{
			}
		}

		private void timerVU_Tick(object sender, EventArgs e)
		{
			try
			{
				double dblLevel = 0;
				double dblLevelRight = 0;
				m_objMGLiveSource.GetAudioLevel(0, ref dblLevel);
				m_objMGLiveSource.GetAudioLevel(1, ref dblLevelRight);

				// Correct levels
				dblLevel = (dblLevel > -60.0) ? dblLevel : -60.0;
				dblLevelRight = (dblLevelRight > -60.0) ? dblLevelRight : -60.0;

				// The width is (level + 60) * 4, for example -20 gives 160 px, 0 gives 240 px, and
				// anything at or below -60 gives 0.
				labelLevelLeft.Width = (int)((dblLevel + 60.0) * 4.0);
				labelLevelRight.Width = (int)((dblLevelRight + 60.0) * 4.0);
			}
			catch(Exception)
			{
			}
		}

		private void buttonCG_Click(object sender, System.EventArgs e)
		{
			if(m_objMLCharGen != null)
			{
				// The form toggles between two widths: when it reaches past the template panel it
				// shrinks to the preview edge plus 10 (398 + 480 + 10 = 888); otherwise it grows
				// to the template edge plus 10 (885 + 265 + 10 = 1160).
				if(this.Width > panelTemplate.Location.X + panelTemplate.Width)
				{
					this.Width = panelPreview.Location.X + panelPreview.Width+10;
					String textButton = buttonCG.Text;
					// The arrows in the caption are swapped to show which way the next click will
					// move the edge.
					textButton = textButton.Replace("<<", ">>");
					buttonCG.Text = textButton;
				}
				else
				{
					this.Width = panelTemplate.Location.X + panelTemplate.Width+10;
					String textButton = buttonCG.Text;
					textButton = textButton.Replace(">>", "<<");
					buttonCG.Text = textButton;
				}

				Point position = buttonCG.Location;
				// Keeps the button 10 px from the right edge, for example 1160 - 10 - 120 = 1030
				// when expanded and 888 - 10 - 120 = 758 when collapsed.
				position.X = this.Width - 10 - buttonCG.Width;
				buttonCG.Location = position;
			}
		}

		private void FillFileLists(String _sPath)
		{
			comboBoxCGDemoFile.Items.Clear();

			DirectoryInfo _TempDir = new DirectoryInfo(_sPath);
			FileInfo[] _TempFiles = _TempDir.GetFiles("*.ml-cgc");
			foreach (FileInfo file in _TempFiles)
			{
				// Any template whose name contains "Demo" (case-sensitive) is left out of the
				// list.
				if (file.Name.IndexOf("Demo") >= 0)
				{
					continue;
				}
				comboBoxCGDemoFile.Items.Add(file.Name);
			}
			comboBoxCGDemoFile.Items.Add("<Browse>");
			// Because "<Browse>" was just added this test is always true, so m_sDemoPath is always
			// set to the scanned folder.
			if (comboBoxCGDemoFile.Items.Count > 0)
			{
				comboBoxCGDemoFile.SelectedIndex = 0;
				m_sDemoPath = _sPath;
			}

		}

		private void UpdateDemoMode()
		{
			// Registry.GetValue returns null when the key is missing, so the type test turns a
			// missing or non-integer value into 0.
			object oCheckState = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\\Software\\AlnoDex\\MLCharGen", "DemoMode", 0);
			int nCheckState = (oCheckState is int) ? (int)oCheckState : 0;
			checkBoxCGDemo.Checked = (nCheckState > 0 ? true : false);

			// A missing key or value gives null or an empty string, and in that case the file list
			// is not filled.
			String sPath = (String)Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\\Software\\AlnoDex\\MLCharGen", "DemoPath", "");
			if (!String.IsNullOrEmpty(sPath))
			{
				FillFileLists(sPath);
			}
			// Template controls are usable only outside demo mode and only after the file list has
			// been filled.
			if (!checkBoxCGDemo.Checked && (comboBoxCGDemoFile.Items.Count > 0))
			{
				panelTemplate.Enabled = true;
			}
			else
			{
				panelTemplate.Enabled = false;
			}
			buttonCGConfig.Enabled = !checkBoxCGDemo.Checked;
			buttonCGShowPP.Enabled = !checkBoxCGDemo.Checked;
		}

		private void UpdateCheckState()
		{
			// Passes null arguments, which works because the handlers read only the checkbox
			// states, not sender or e.
			checkBoxCGLogo_CheckedChanged(null, null);
			checkBoxCGTitle_CheckedChanged(null, null);
			checkBoxCGStocks_CheckedChanged(null, null);
			checkBoxCGNews_CheckedChanged(null, null);
		}

		private void UpdateCompositions()
		{
			try
			{
				// Every overlay control is disabled first, so only compositions actually present
				// in the loaded file turn their controls back on.
				checkBoxCGLogo.Enabled = false;
				checkBoxCGTitle.Enabled = false;
				checkBoxCGStocks.Enabled = false;
				checkBoxCGNews.Enabled = false;
				buttonCGShowBanner.Enabled = false;

				int nCount = 0;
				m_objMLCharGen.CompositionsGetCount(out nCount);
				for(int i=0;i<nCount;i++)
				{
					String sName, sDescription;
					m_objMLCharGen.CompositionsGetByIndex(i, out sName, out sDescription);
					// Names must match exactly; each recognised name enables one control, and
					// unknown names are ignored.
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
			catch(Exception)
			{
			}
		}

		private void buttonCGShowPP_Click(object sender, EventArgs e)
		{
			try
			{
				// The form's window handle is passed as an int, so the property page opens with
				// this form as its parent.
				m_objMLCharGen.ShowPropertiesPage(this.Handle.ToInt32());
			}
			catch(Exception)
			{
			}
		}

		private void checkBoxCGDemo_CheckedChanged(object sender, EventArgs e)
		{
			// The Focused test means only user clicks write the registry; the programmatic set in
			// UpdateDemoMode is ignored.
			if (checkBoxCGDemo.Focused)
			{
				// Writes 1 or 0 as an integer, which UpdateDemoMode reads back through its int
				// test on the next start.
				Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\\Software\\AlnoDex\\MLCharGen", "DemoMode", (checkBoxCGDemo.Checked ? 1 : 0));
				if (!checkBoxCGDemo.Checked && (comboBoxCGDemoFile.Items.Count > 0))
				{
					panelTemplate.Enabled = true;
				}
				else
				{
					panelTemplate.Enabled = false;
				}
				buttonCGConfig.Enabled = !checkBoxCGDemo.Checked;
				buttonCGShowPP.Enabled = !checkBoxCGDemo.Checked;
				MessageBox.Show("You need restart sample for changes to have effects", "AlnoDex Live Source Demo");
			}
		}

		private void buttonCGLoad_Click(object sender, EventArgs e)
		{
			String szFileName = "";
			// The last item is always "<Browse>", so any other index builds a path under
			// m_sDemoPath and the last one opens a dialog.
			if (comboBoxCGDemoFile.SelectedIndex != (comboBoxCGDemoFile.Items.Count-1))
			{
				szFileName = m_sDemoPath+"\\"+comboBoxCGDemoFile.SelectedItem;
			}
			else
			{
				OpenFileDialog _OpenDialog = new OpenFileDialog();
				_OpenDialog.Filter="AlnoDex CG Config File (*.ml-cgc)|*.ml-cgc;*.ml-cgs";
				if (_OpenDialog.ShowDialog(this) == DialogResult.OK) 
				{
					szFileName = _OpenDialog.FileName;
				}
			}
			// A cancelled dialog leaves the name empty, and nothing is loaded.
			if (szFileName != "")
			{
				try
				{
					m_objMLCharGen.CompositionsLoadAll(szFileName, 0);
					// After loading, controls are enabled for the compositions found, and each
					// overlay is redisplayed or hidden to match its current checkbox.
					UpdateCompositions();
					checkBoxCGLogo_CheckedChanged(sender, e);
					checkBoxCGTitle_CheckedChanged(sender, e);
					checkBoxCGStocks_CheckedChanged(sender, e);
					checkBoxCGNews_CheckedChanged(sender, e);
					m_formCG.UpdateList();
					m_formCG.UpdateCompositionsList();
				}
				catch(Exception Exc)
				{
					MessageBox.Show("Error load configuration file:"+Exc.ToString(), "AlnoDex CG Demo");
				}
			}
		}

		private void checkBoxCGLogo_CheckedChanged(object sender, EventArgs e)
		{
			try
			{
				double dEnterTime = (double)numericEnterTime.Value;
				// The checkbox state is carried only by the sign of the entry time: 0.5 when
				// checked and -0.5 when unchecked, while the last argument always gets the
				// positive value.
				if (!checkBoxCGLogo.Checked) dEnterTime = -dEnterTime;
				m_objMLCharGen.CompositionsDisplay("logo", "", dEnterTime, 0, (double)numericEnterTime.Value);
			}
			catch(Exception)
			{
				// A failed display call disables the checkbox, so a composition that cannot be
				// shown cannot be toggled again until UpdateCompositions runs.
				checkBoxCGLogo.Enabled = false;
			}


		}

		private void checkBoxCGTitle_CheckedChanged(object sender, EventArgs e)
		{
			try
			{
				double dEnterTime = (double)numericEnterTime.Value;
				if (!checkBoxCGTitle.Checked) dEnterTime = -dEnterTime;
				String sParams = textBoxTitle.Text;
				if (sParams != "")
					sParams = "title::text='"+sParams+"'";
				m_objMLCharGen.CompositionsDisplay("title", sParams, dEnterTime, 0, (double)numericEnterTime.Value);
			}
			catch(Exception)
			{
				checkBoxCGTitle.Enabled = false;
			}
		}

		private void checkBoxCGStocks_CheckedChanged(object sender, EventArgs e)
		{
			try
			{
				double dEnterTime = (double)numericEnterTime.Value;
				if (!checkBoxCGStocks.Checked) dEnterTime = -dEnterTime;
				m_objMLCharGen.CompositionsDisplay("stocks-n-weather", "", dEnterTime, 0, (double)numericEnterTime.Value);
			}
			catch(Exception)
			{
				checkBoxCGStocks.Enabled = false;
			}
		}

		private void checkBoxCGNews_CheckedChanged(object sender, EventArgs e)
		{
			try
			{
				double dEnterTime = (double)numericEnterTime.Value;
				if (!checkBoxCGNews.Checked) dEnterTime = -dEnterTime;
				m_objMLCharGen.CompositionsDisplay("news", "", dEnterTime, 0, (double)numericEnterTime.Value);
			}
			catch(Exception)
			{
				checkBoxCGNews.Enabled = false;
			}
		}

		private void buttonCGShowBanner_Click(object sender, EventArgs e)
		{
			try
			{
				String sParams;
				String sContent = textBoxBannerContent.Text;
				// Line feeds are replaced before carriage returns are removed, so "a\r\nb" becomes
				// "a<br/>b"; tabs become "<tab/>".
				sContent = sContent.Replace("\n", "<br/>");
				sContent = sContent.Replace("\r", "");
				sContent = sContent.Replace("\t", "<tab/>");
				sParams = "banner-title::text='"+textBoxBannerTitle.Text+"' banner-content::text='"+sContent+"'";
				// Unlike the checkbox overlays, the banner passes the show time from
				// numericShowTime (default 10) as the fourth argument, and the entry time is
				// always positive.
				m_objMLCharGen.CompositionsDisplay("banner", sParams, (double)numericEnterTime.Value, (double)numericShowTime.Value, (double)numericEnterTime.Value);
			}
			catch(Exception)
			{
			}
		}

		private void buttonCGChangeTitle_Click(object sender, EventArgs e)
		{
			checkBoxCGTitle_CheckedChanged(sender, e);
		}

		private void buttonCGBrowseWeather_Click(object sender, EventArgs e)
		{
			OpenFileDialog _OpenDialog = new OpenFileDialog();
			_OpenDialog.InitialDirectory = m_sDemoPath;
			_OpenDialog.Filter="Text Files (*.txt)|*.txt";
			if (_OpenDialog.ShowDialog(this) == DialogResult.OK) 
			{
				try
				{
					double dEnterTime = (double)numericEnterTime.Value;
					// Weather shares the "stocks-n-weather" composition, so its sign comes from
					// the stocks checkbox, and a failure disables that checkbox.
					if (!checkBoxCGStocks.Checked) dEnterTime = -dEnterTime;
					String sParams = "weather::content='"+_OpenDialog.FileName+"'";
					m_objMLCharGen.CompositionsDisplay("stocks-n-weather", sParams, dEnterTime, 0, (double)numericEnterTime.Value);
				}
				catch(Exception)
				{
					checkBoxCGStocks.Enabled = false;
				}
			}
		}

		private void buttonCGBrowseStocks_Click(object sender, EventArgs e)
		{
			OpenFileDialog _OpenDialog = new OpenFileDialog();
			_OpenDialog.InitialDirectory = m_sDemoPath;
			_OpenDialog.Filter="Text Files (*.txt)|*.txt";
			if (_OpenDialog.ShowDialog(this) == DialogResult.OK) 
			{
				try
				{
					double dEnterTime = (double)numericEnterTime.Value;
					if (!checkBoxCGStocks.Checked) dEnterTime = -dEnterTime;
					// The chosen file path is passed as the content of the stocks element, using
					// the same sign rule as the stocks checkbox.
					String sParams = "stocks::content='"+_OpenDialog.FileName+"'";
					m_objMLCharGen.CompositionsDisplay("stocks-n-weather", sParams, dEnterTime, 0, (double)numericEnterTime.Value);
				}
				catch(Exception)
				{
					checkBoxCGStocks.Enabled = false;
				}
			}
		}

		private void buttonCGBrowseNews_Click(object sender, EventArgs e)
		{
			OpenFileDialog _OpenDialog = new OpenFileDialog();
			_OpenDialog.InitialDirectory = m_sDemoPath;
			_OpenDialog.Filter="Text Files (*.txt)|*.txt";
			if (_OpenDialog.ShowDialog(this) == DialogResult.OK) 
			{
				try
				{
					double dEnterTime = (double)numericEnterTime.Value;
					if (!checkBoxCGNews.Checked) dEnterTime = -dEnterTime;
					// Reloads the news overlay with a new content file while keeping its current
					// shown or hidden state.
					String sParams = "news::content='"+_OpenDialog.FileName+"'";
					m_objMLCharGen.CompositionsDisplay("news", sParams, dEnterTime, 0, (double)numericEnterTime.Value);
				}
				catch(Exception)
				{
					checkBoxCGNews.Enabled = false;
				}
			}
		}

		private void buttonCGConfig_Click(object sender, EventArgs e)
		{
			m_formCG.m_pMLCharGen = m_objMLCharGen;
			// Hide before Show(this) lets an already visible window be shown again with this form
			// as owner; the lists are refreshed after it appears.
			m_formCG.Hide();
			m_formCG.Show(this);
			m_formCG.UpdateList();
			m_formCG.UpdateCompositionsList();
		}

		private void checkKeepAspect_CheckedChanged(object sender, EventArgs e)
		{
			try
			{
				// Index 0 is passed together with the checkbox state; errors are ignored, so the
				// checkbox can show a state that did not take effect.
				m_objMGLiveSource.KeepAspect(0, checkKeepAspect.Checked ? 1 : 0);
			}
			catch(Exception)
			{
			}
		}

		private void checkBoxVideo_CheckedChanged(object sender, EventArgs e)
		{
			try
			{
				m_objMGLiveSource.EnableVideo(0, checkBoxVideo.Checked ? 1 : 0);
			}
			catch(Exception)
			{
			}
		}

		private void timerQuality_Tick(object sender, EventArgs e)
		{
			// The buffer structs start zeroed, so if GetBufferingInfo fails the labels below still
			// print zeros for the MLMux fields.
			MG_MLMUX_BUFFERS stMLMUXBuffers = new MG_MLMUX_BUFFERS();
			MG_MLSOURCE_BUFFERS stMLSRCBuffers = new MG_MLSOURCE_BUFFERS();
			try
			{
				m_objMGLiveSource.GetBufferingInfo(ref stMLMUXBuffers, ref stMLSRCBuffers);
			}
			catch(Exception)
			{
			}
			MG_VID_QUALITY stVQ = new MG_VID_QUALITY();
			MG_AUD_QUALITY stAQ = new MG_AUD_QUALITY();
			try
			{
				m_objMGLiveSource.GetVideoQuality(ref stVQ);
				// Values are zero-padded to fixed widths, for example a rate of 25.3 prints as
				// "25.30" and 5 as "05.00".
				labelVidQ.Text = "Video:  Rate: "+stVQ.dblAvgFrameRate.ToString("00.00")+
					"  Frames: "+stVQ.dblFramesDrawn.ToString("00000")+
					"  Jitter: "+stVQ.dblJitter.ToString("00.00")+
					"  AS Off: "+stVQ.dblAvgSyncOffset.ToString("00.00")+
					"  DS Off: "+stVQ.dblDevSyncOffset.ToString("00.00")+
					"  Dropped: "+stVQ.dblFramesDroppedInRenderer.ToString("00")+
					"  MLMux:"+stMLMUXBuffers.nFramesBuffered.ToString("00")+
					"/"+stMLMUXBuffers.nFrameBuffers.ToString("00")+
					"  Drop/Dup:"+stMLMUXBuffers.nFramesDropped.ToString("00")+
					"/"+stMLMUXBuffers.nFramesDubbed.ToString("00");
			}
			catch(Exception)
			{
				// Any failure, including a source that has not been started, replaces the whole
				// line with this message.
				labelVidQ.Text = "Video:  Quality not available";
			}
			try
			{
				m_objMGLiveSource.GetAudioQuality(ref stAQ);
				// Buffer and silence values are printed as milliseconds, and fullness is printed
				// as a two-digit percentage.
				labelAudQ.Text = "Audio:  Buffer: "+stAQ.nBufferDuration+" msec"+
					"   Break Count: "+stAQ.nBreakCount+"   Disc: "+
					stAQ.nDiscontinuities + "   Silence: "+ stAQ.nSilenceDup+
					" msec"+"   Mode: "+stAQ.nMode +"   Fullness: "+
					stAQ.nBufferFullness.ToString("00") + "%   MLMux: "+
					stMLMUXBuffers.nMsecAudioBuffered.ToString("000")+"/"+
					stMLMUXBuffers.nMsecAudioBuffer.ToString("000")+" msec";
			}
			catch(Exception)
			{
				labelAudQ.Text = "Audio:  Quality not available";
			}
		}

		private void buttonMuxProps_Click(object sender, EventArgs e)
		{
			try
			{
				// The three property buttons differ only in the eMGC_Type value passed; each opens
				// the MGCap page with this form's handle.
				m_objMGCapture.ShowPropertiesPage(MGCAPTURELib.eMGC_Type.eMGCForceVMuxProperty, this.Handle.ToInt32(), 0);
			}
			catch(Exception)
			{
			}
			
		}

		private void buttonVProps_Click(object sender, EventArgs e)
		{
			try
			{
				m_objMGCapture.ShowPropertiesPage(MGCAPTURELib.eMGC_Type.eMGCForceVCodecProperty, this.Handle.ToInt32(), 0);
			}
			catch(Exception)
			{
			}
		}

		private void buttonAProps_Click(object sender, EventArgs e)
		{
			try
			{
				m_objMGCapture.ShowPropertiesPage(MGCAPTURELib.eMGC_Type.eMGCForceACodecProperty, this.Handle.ToInt32(), 0);
			}
			catch(Exception)
			{
			}
		}

		private void DisableMGCaptureControls()
		{
			comboBoxCapFormat.Enabled = false;
			buttonMuxProps.Enabled = false;
			buttonVProps.Enabled = false;
			buttonAProps.Enabled = false;
			// Clearing the format list keeps a stale MGCap container from showing while another
			// capture option is active.
			comboBoxCapFormat.Items.Clear();
		}

		private void EnableMGCaptureControls()
		{
			comboBoxCapFormat.Enabled = true;
			buttonMuxProps.Enabled = true;
			buttonVProps.Enabled = true;
			buttonAProps.Enabled = true;
		}

		private void comboVidCodecCap_SelectedIndexChanged(object sender, EventArgs e)
		{
			// Only MGCap applies the video codec on selection; the other options read the combo
			// text when StartCapture runs.
			if(OptionMg.Checked)
				m_objMGCapture.VideoCodecSet(comboVidCodecCap.SelectedItem.ToString());
		}


	}
}

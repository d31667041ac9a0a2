/*
 * Runs a Windows Forms playlist player built on the MGPlayout COM objects. A playout object drives
 * playback and a preview object shows it, and capture, grabber and character-generator objects are
 * held on the same form. Playout events can arrive on another thread, so OnEvent moves them onto
 * the UI thread, where they update the current file and position or end a file conversion. Three
 * converters move times between 100-ns units, seconds and HH:MM:SS:FF strings, and all three take
 * the frame rate from m_vidProps. SetOutputRes sends the chosen resolution and audio settings to
 * the playout object and reads the accepted properties back into m_vidProps, so the converters
 * follow the current output format.
 */
using System;
using System.Windows.Forms;
using System.IO;
using MGPLAYOUTLib;    //add reference to C:\Program Files\MediaLooks\MGBroadcast\SDK\Interop.MGPlayout.dll
using MGCORELib;       //add reference to C:\Program Files\MediaLooks\MGBroadcast\SDK\Interop.MGCore.dll
using DVCAPTURELib;    //add reference to C:\Program Files\MediaLooks\MGBroadcast\SDK\Interop.DVCapture.dll
using MGDECKLINKLib;   //add reference to C:\Program Files\MediaLooks\MGBroadcast\SDK\Interop.MGDeckLink.dll
using MLCAPTUREASFLib; //add reference to C:\Program Files\MediaLooks\MGBroadcast\SDK\Interop.MLCaptureASF.dll
using AVICAPTURELib;   //add reference to C:\Program Files\MediaLooks\MGBroadcast\SDK\Interop.AVICapture.dll
using MLGRABBERLib;    //add reference to C:\Program Files\MediaLooks\MGBroadcast\SDK\Interop.MLGrabber.dll
using MLCHARGENLib;
using RTMPCAPTURELib;  //add reference to C:\Program Files\MediaLooks\MGBroadcast\SDK\Interop.RTMPCapture.dll
using MG_VID_PROPS = MGPLAYOUTLib.MG_VID_PROPS;
using MG_AUD_PROPS = MGPLAYOUTLib.MG_AUD_PROPS;

namespace SeamlessPlayback2
{
	/// <summary>
	/// MainForm class inherits from Form, integrates MGPlayout, MGPreview and capture components.
	/// MGPlayout and MGPreview is the core functionality of this demo. You should add these two objects into your program at first.
	/// </summary>
    public partial class FormMain : System.Windows.Forms.Form
    {
        /// <summary>
        /// Number of 100-nanosecond ticks in one second, the unit of the Int64 times that RT2String
        /// and String2RT convert; for example, 25,000,000 ticks is 2.5 s.
        /// </summary>
        public const long DS_ONESEC = 10000000;

        /// <summary>
        /// Holds the output properties as read back in SetOutputRes. The time converters use only
        /// dblRate from it, and they fall back to 25 fps when that rate is 0.
        /// </summary>
        MG_VID_PROPS m_vidProps;		//save current output resolution property

        CoMGPlayoutClass m_objPlayout;	//playback object
        MGCORELib.CoMGPreviewClass m_objPreview;	//preview object

        CoDVTapeCaptureClass m_objDVCapture;
        CoDeckLinkSinkClass m_objDLCapture;
        CoMLCaptureASFClass m_objASFCapture;
        CoAVICaptureClass m_objAVICapture;
        CoRTMPCaptureClass m_objFMECapture;
        /// <summary>
        /// Checked by OnEvent when the whole list completes; while it is true, that event calls
        /// StopConversion and returns instead of going on with normal handling.
        /// </summary>
        Boolean m_bFileConvert;

        /// <summary>
        /// Created once in the constructor, so every lock statement on the seeking status shares
        /// this one instance.
        /// </summary>
        Object m_csSeeking;				// lock on seeking status

        FormTrimmer m_formTrimmer;

        FormBA m_formBA;

        /// <summary>
        /// Audio level log; while it is non-null, each grabber sample appends one line, and setting
        /// it to null turns the logging off.
        /// </summary>
        TextWriter m_fileLevel;
        CoMLGrabberClass m_objMLGrabber;

        CoMLCharGenClass m_objMLCharGen;
        FormCG m_formCG;        //Additional Param settings form for Charactor Genrator
        string m_sDemoPath;		//Path until demo.mgp

        /// <summary>
        /// Interrupted in FormMain_FormClosing when non-null, as is m_theThread2. Interrupt takes
        /// effect only once the thread blocks in a wait, sleep or join.
        /// </summary>
        System.Threading.Thread m_theThread1;
        Int32 m_nTest1;

        System.Threading.Thread m_theThread2;
        Int32 m_nTest2;

        string[] m_arrFiles;
        Int32 m_nCurFile;

        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Label labelPosAll;
        private System.Windows.Forms.ImageList imageIcons;
        private System.Windows.Forms.Timer timerPos;
        private System.Windows.Forms.TrackBar trackAll;
        private System.Windows.Forms.ColumnHeader columnPath;
        private System.Windows.Forms.Label labelFile;
        private System.Windows.Forms.Label labelPosCur;
        private System.Windows.Forms.TrackBar trackCurrent;
        private System.Windows.Forms.ColumnHeader columnFile;
        private System.Windows.Forms.Button btResetAll;
        private System.Windows.Forms.ListView listFiles;
        private System.Windows.Forms.Button btStop;
        private System.Windows.Forms.Button btPause;
        private System.Windows.Forms.Button btPlay;
        private System.Windows.Forms.Button btAdd;
        private System.Windows.Forms.Panel panelPreview;
        private System.Windows.Forms.PictureBox pictureLogo;
        private System.Windows.Forms.CheckBox checkLoop;
        private System.Windows.Forms.ComboBox comboOutput;
        private System.Windows.Forms.CheckBox checkOutput;
        private System.Windows.Forms.Button buttonCG;
        private System.Windows.Forms.FontDialog fontDialogText;
        private System.Windows.Forms.ColorDialog colorDialogText;
        private System.Windows.Forms.OpenFileDialog openFileImage;
        private System.Windows.Forms.ColorDialog colorDialogKey;
        private System.Windows.Forms.Label label11;
        private System.Windows.Forms.ComboBox comboRes;
        private System.Windows.Forms.ColumnHeader columnIn;
        private System.Windows.Forms.ColumnHeader columnOut;
        private System.Windows.Forms.ImageList imageList1;
        private System.Windows.Forms.ColumnHeader columnDuration;
        private System.Windows.Forms.Label label16;
        private System.Windows.Forms.Label label17;
        private System.Windows.Forms.Button btSetInOut;
        private System.Windows.Forms.CheckBox checkInOut;
        private System.Windows.Forms.Button buttonTest;
        private System.Windows.Forms.Button buttonDown;
        private System.Windows.Forms.Button buttonUp;
        private System.Windows.Forms.Button buttonRemove;
        private System.Windows.Forms.Panel panelAudio;
        private System.Windows.Forms.TrackBar trackBarAudio;
        private System.Windows.Forms.Label labelAudioVolume;
        private System.Windows.Forms.CheckBox checkBoxAudio;
        private System.Windows.Forms.CheckBox checkKeepAspect;
        private System.Windows.Forms.Button buttonFullScreen;
        private System.Windows.Forms.ColumnHeader columnProps;
        private System.Windows.Forms.ColumnHeader columnStart;
        private System.Windows.Forms.Button buttonExpand;
        private System.Windows.Forms.Panel panelList;
        private System.Windows.Forms.Panel panelControls;
        private System.Windows.Forms.Button buttonLoad;
        private System.Windows.Forms.Button buttonSave;
        private System.Windows.Forms.SaveFileDialog saveFileDialog;
        private System.Windows.Forms.OpenFileDialog openFileDialog;
        private System.Windows.Forms.TextBox textBoxOut;
        private System.Windows.Forms.TextBox textBoxIn;
        private System.Windows.Forms.Button buttonTest2;
        private System.Windows.Forms.Label labelTest;
        private System.Windows.Forms.ToolTip toolTipTest;
        private System.Windows.Forms.ToolTip toolTip2;
        private System.Windows.Forms.Label labelTest2;
        private System.Windows.Forms.PictureBox pictureBoxPreview;
        private System.Windows.Forms.ImageList imageListPreview;
        private System.Windows.Forms.CheckBox checkBoxHTTP;
        private System.Windows.Forms.Label label13;
        private System.Windows.Forms.NumericUpDown numericBitrate;
        private System.Windows.Forms.Label label15;
        private System.Windows.Forms.Label label18;
        private System.Windows.Forms.NumericUpDown numericPort;
        private System.Windows.Forms.Button buttonConvert;
        private System.Windows.Forms.Label labelFileConvert;
        private System.Windows.Forms.SaveFileDialog saveFileConvert;
        private System.Windows.Forms.ComboBox comboBoxBack;
        private System.Windows.Forms.Label label19;
        private System.Windows.Forms.Button buttonAddSink;
        private System.Windows.Forms.ComboBox comboBoxMGSink;
        private System.Windows.Forms.ComboBox comboKeyInputDL;
        private System.Windows.Forms.Label label21;
        private System.Windows.Forms.ComboBox comboBoxKeyType;
        private System.Windows.Forms.Label label20;
        private System.Windows.Forms.CheckBox checkBoxNoCheck;
        private System.Windows.Forms.CheckBox checkBoxSepAV;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Label labelLevelRight;
        private System.Windows.Forms.TrackBar trackBarRight;
        private System.Windows.Forms.Label label22;
        private System.Windows.Forms.Label labelLevelLeft;
        private System.Windows.Forms.TrackBar trackBarLeft;
        private System.Windows.Forms.Label label23;
        private System.Windows.Forms.Timer timerVU;
        private System.Windows.Forms.Label label32;
        private System.Windows.Forms.ComboBox comboBoxPreviewType;
        private System.Windows.Forms.Label labelVidQ;
        private System.Windows.Forms.Label labelAudQ;
        private System.Windows.Forms.Timer timerStat;
        private System.Windows.Forms.CheckBox checkPreview;
        private System.Windows.Forms.Button buttonSecondPreview;
        private System.Windows.Forms.CheckBox checkBoxDoubleBuffering;
        private System.Windows.Forms.Button buttonCaptureFrame;
        private System.Windows.Forms.ComboBox comboBoxAud;
        private System.Windows.Forms.ComboBox comboKeyInputBF;
        private System.Windows.Forms.ContextMenuStrip contextMenuFile;
        private System.Windows.Forms.ToolStripMenuItem switchToFileToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem trimmerColorsDialogToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem removeFileToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem refereshListToolStripMenuItem;
        private System.Windows.Forms.Panel panelStreaming;
        private System.Windows.Forms.TextBox textBoxRTMPLink;
        private System.Windows.Forms.CheckBox checkBoxRTMP;
        private System.Windows.Forms.Panel panelOutput;
        private System.Windows.Forms.Timer timerStreaming;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.Label label14;
        private System.Windows.Forms.Button buttonCGConfig;
        private System.Windows.Forms.Button buttonCGShowPP;
        private System.Windows.Forms.CheckBox checkBoxCGDemo;
        private System.Windows.Forms.Panel panelTemplate;
        private System.Windows.Forms.Label labelWarn;
        private System.Windows.Forms.Button buttonCGLoad;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.NumericUpDown numericEnterTime;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.NumericUpDown numericShowTime;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.Button buttonCGShowBanner;
        private System.Windows.Forms.TextBox textBoxBannerContent;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.TextBox textBoxBannerTitle;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label4;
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
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.ComboBox comboBoxCGDemoFile;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.ColumnHeader columnState;
        private System.Windows.Forms.Timer timerList;
        private System.Windows.Forms.Button button1;
        private System.Windows.Forms.ComboBox comboBoxTag;
        private System.Windows.Forms.Button buttonAddTag;
        private System.Windows.Forms.Label labelInfo;
        private System.Windows.Forms.CheckBox checkBoxBADemo;

        /// <summary>
        /// Win32 GDI call that frees a GDI object handle, such as the HBITMAP returned by
        /// Bitmap.GetHbitmap; each such handle stays allocated until it is passed here.
        /// </summary>
        [System.Runtime.InteropServices.DllImport("gdi32.dll")]
        public static extern bool DeleteObject(IntPtr hObject);
        
        public FormMain()
        {
            m_csSeeking = new Object();
           
            InitializeComponent();
        }

        private Int32 Bool2Int(Boolean _bValue)
        {
            return _bValue ? 1 : 0;
        }

        /// <summary>
        /// Formats a 100-ns time as HH:MM:SS:FF and takes the frame from the leftover fraction of a
        /// second at the output rate. Example at 25 fps: 37,200,000 gives 3 s and 7,200,000 × 25 /
        /// 10,000,000 = 18 frames, so 00:00:03:18. Any negative input returns "-1".
        /// </summary>
        private String RT2String(Int64 lValue)
        {
            if (lValue < 0)
            {
                return "-1";
            }

            Int64 sec = (lValue / FormMain.DS_ONESEC);

            // Hours do not wrap at 24; past 99 hours the "00" format simply prints more digits.
            Int64 hour = sec / 3600;
            Int64 min = (sec % 3600) / 60;
            Int64 second = sec % 60;
            // The frame count is truncated, not rounded, so it stays below the frame rate; at
            // 29.97 fps the largest leftover gives 29.96, shown as 29.
            Int64 frame = (Int64)((lValue % FormMain.DS_ONESEC) * (m_vidProps.dblRate != 0 ? m_vidProps.dblRate : 25) / FormMain.DS_ONESEC);

            return hour.ToString("00") + ":" + min.ToString("00") + ":" + second.ToString("00") + ":" + frame.ToString("00");
        }

        /// <summary>
        /// Same HH:MM:SS:FF layout as RT2String, but for a time given in seconds as a double. The
        /// frame duration is 1 / dblRate, or 0.04 s (25 fps) when the rate is zero or negative.
        /// </summary>
        private String DBL2String(Double dblValue)
        {
            if (dblValue < 0)
            {
                return "-1";
            }

            // The cast truncates, so 10.98 keeps 10 whole seconds, and only the remaining .98
            // becomes frames.
            Int64 second = (Int64)dblValue;

            double dblFrameTime = m_vidProps.dblRate > 0 ? 1 / m_vidProps.dblRate : 0.04;

            // The fraction is rounded, not truncated. Example at 25 fps: 10.98 s gives 0.98 / 0.04
            // = 24.5, rounded to 24 (banker's rounding), shown as 00:00:10:24. A fraction that
            // rounds up to a whole second carries into the seconds.
            Int64 frame = (Int64)System.Math.Round((dblValue - (Int64)dblValue) / dblFrameTime);
            // Example at 25 fps: 10.99 s gives 0.99 / 0.04 = 24.75, which rounds to 25. That
            // equals the 25 frames in a second, so the result becomes 11 s, frame 0. At 29.97 fps
            // the limit is Round(29.97) = 30.
            if (frame >= System.Math.Round(1 / dblFrameTime))
            {
                second++;
                frame = 0;
            }
            // The split into hours and minutes comes after the carry, so 59.99 s at 25 fps becomes
            // 00:01:00:00, not 00:00:60:00.
            Int64 hour = second / 3600;
            Int64 min = (second % 3600) / 60;
            second = second % 60;

            return hour.ToString("00") + ":" + min.ToString("00") + ":" + second.ToString("00") + ":" + frame.ToString("00");
        }

        /// <summary>
        /// Parses a timecode into 100-ns units by scanning right to left. Digits build a number,
        /// and each delimiter stores that number into the field named by the current state, which
        /// starts at frames. Example at 25 fps: "01:02:03:04" gives 4 frames and 3 + 120 + 3600 =
        /// 3723 s, so 37,230,000,000 + 4 × 10,000,000 / 25 = 37,231,600,000.
        /// </summary>
        private Int64 String2RT(String strValue)
        {
            long second = 0;
            long frame = 0;

            int nNum = 0;
            int weight = 1;

            int state = 0; //0=frame, 1=Sec, 2=Min 3=Hour
            int i;

            // An empty string skips the loop and reads as 0. Characters
            // that are neither digits nor delimiters are ignored, but they do not reset the digit
            // weight.
            for (i = strValue.Length - 1; i >= 0; i--)
            {
                if (strValue[i] >= '0' && strValue[i] <= '9')  //digit
                {
                    // The weight grows tenfold per digit, so digits read right to left rebuild the
                    // number: for "30", 0 × 1 + 3 × 10 = 30.
                    nNum = nNum + (strValue[i] - '0') * weight;
                    weight *= 10;
                }

                // Index 0 also counts as a delimiter so that the leftmost number gets stored; if
                // that character is a digit, it was already added above. A fifth ':'-separated
                // field pushes the state past 3, and its number matches no branch and is dropped.
                if (strValue[i] == ':' || strValue[i] == 'H' || strValue[i] == 'h' || strValue[i] == 'M' || strValue[i] == 'm' ||
                    strValue[i] == 'S' || strValue[i] == 's' || strValue[i] == 'F' || strValue[i] == 'f' || i == 0) //delimiter
                {
                    if (state == 0)
                    {
                        // Frames are assigned while seconds accumulate, so several second, minute
                        // or hour fields add up, but a second frame field replaces the first.
                        frame = nNum;
                    }
                    else if (state == 1)
                    {
                        second += nNum;
                    }
                    else if (state == 2)
                    {
                        second += nNum * 60;
                    }
                    else if (state == 3)
                    {
                        second += nNum * 3600;
                    }

                    // A letter names the field of the digits to its left, while ':' steps one
                    // field up. For "1m30s", the 's' makes 30 seconds and the 'm' makes 1 minute,
                    // 90 s in total.
                    if (strValue[i] == 'H' || strValue[i] == 'h')
                        state = 3;
                    else if (strValue[i] == 'M' || strValue[i] == 'm')
                        state = 2;
                    else if (strValue[i] == 'S' || strValue[i] == 's')
                        state = 1;
                    else if (strValue[i] == 'F' || strValue[i] == 'f')
                        state = 0;
                    else
                        state++;

                    nNum = 0;
                    weight = 1;
                }
            }

            // Frames become ticks at the m_vidProps rate, or 25 when it is zero. The sum is
            // computed as a double and the cast drops fractional ticks: 1 frame at 29.97 fps is
            // 333,667.0003 ticks, kept as 333,667.
            long lValue = (long)(second * FormMain.DS_ONESEC + frame * FormMain.DS_ONESEC / (m_vidProps.dblRate != 0 ? m_vidProps.dblRate : 25));

            // A leading '-' is not a digit, so the value was parsed as positive and the sign is
            // applied to the whole result here: "-2:00" reads as 2 s, 0 frames, and returns
            // -20,000,000.
            if (strValue.Length > 0 && strValue[0] == '-')
            {
                lValue *= -1;
            }

            return lValue;
        }

        // Fill list of resolutions to Output Dropdown list box
        private void FillResolution()
        {
            // The default SelectedIndex = 5 set below counts positions in this list, so adding or
            // removing entries before PAL 4:3 moves the default to another format.
            comboRes.Items.Clear();

            // This entry holds zeros for size, aspect, rate and interlace, and SetOutputRes copies
            // them into the output properties unchanged.
            comboRes.Items.Add(new CResInfo(0, 0, 0, 0, 0, 0, "Auto (as in first file)"));
            comboRes.Items.Add(new CResInfo(320, 240, 0, 0, 25, eMGInterlace.kMGProgressive, "320x240 QVGA"));
            comboRes.Items.Add(new CResInfo(640, 480, 0, 0, 25, eMGInterlace.kMGProgressive, "640x480 VGA"));
            comboRes.Items.Add(new CResInfo(800, 600, 0, 0, 25, eMGInterlace.kMGProgressive, "800x600 SVGA"));
			comboRes.Items.Add(new CResInfo(1024, 768, 0, 0, 25.0, eMGInterlace.kMGProgressive, "1024x768 XGA"));
			comboRes.Items.Add(new CResInfo(720, 576, 4, 3, 25, eMGInterlace.kMGUpperFieldFirst,"720x576 PAL 4:3"));
			comboRes.Items.Add(new CResInfo(720, 576, 16, 9, 25, eMGInterlace.kMGUpperFieldFirst,"720x576 PAL 16:9"));
			comboRes.Items.Add(new CResInfo(720, 480, 4, 3, 29.97, eMGInterlace.kMGLowerFieldFirst,"720x480 NTSC (Digital) 4:3"));
			comboRes.Items.Add(new CResInfo(720, 480, 16, 9, 29.97, eMGInterlace.kMGLowerFieldFirst,"720x480 NTSC (Digital) 16:9"));
			comboRes.Items.Add(new CResInfo(720, 486, 4, 3, 29.97, eMGInterlace.kMGLowerFieldFirst,"720x486 NTSC (Analog) 4:3"));
			comboRes.Items.Add(new CResInfo(720, 486, 16, 9, 29.97, eMGInterlace.kMGLowerFieldFirst, "720x486 NTSC (Analog) 16:9"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 23.976, eMGInterlace.kMGProgressive, "1280x720 HD720 23.98p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 24, eMGInterlace.kMGProgressive, "1280x720 HD720 24p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 25, eMGInterlace.kMGProgressive, "1280x720 HD720 25p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 29.97, eMGInterlace.kMGProgressive, "1280x720 HD720 29.97p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 30, eMGInterlace.kMGProgressive, "1280x720 HD720 30p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 50, eMGInterlace.kMGProgressive, "1280x720 HD720 50p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 59.94, eMGInterlace.kMGProgressive, "1280x720 HD720 59.94p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 60, eMGInterlace.kMGProgressive, "1280x720 HD720 60p"));
            comboRes.Items.Add(new CResInfo(1440, 1080, 16, 9, 25, eMGInterlace.kMGUpperFieldFirst, "1440x1080 HD1080 (HDV)"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 23.976, eMGInterlace.kMGProgressive, "1920x1080 HD1080 23.98p"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 24, eMGInterlace.kMGProgressive, "1920x1080 HD1080 24p"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 25, eMGInterlace.kMGUpperFieldFirst, "1920x1080 HD1080 50i"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 29.97, eMGInterlace.kMGUpperFieldFirst, "1920x1080 HD1080 59.94i"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 30, eMGInterlace.kMGUpperFieldFirst, "1920x1080 HD1080 60i"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 0, 0, 25, eMGInterlace.kMGProgressive, "1920x1080 HD1080 25p"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 0, 0, 50, eMGInterlace.kMGProgressive, "1920x1080 HD1080 50p"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 0, 0, 59.94, eMGInterlace.kMGProgressive, "1920x1080 HD1080 59.94p"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 0, 0, 60, eMGInterlace.kMGProgressive, "1920x1080 HD1080 60p"));

            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 23.976, eMGInterlace.kMGStereoLeftRight, "3D 1280x720 HD720 23.98p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 24, eMGInterlace.kMGStereoLeftRight, "3D 1280x720 HD720 24p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 25, eMGInterlace.kMGStereoLeftRight, "3D 1280x720 HD720 25p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 29.97, eMGInterlace.kMGStereoLeftRight, "3D 1280x720 HD720 29.97p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 30, eMGInterlace.kMGStereoLeftRight, "3D 1280x720 HD720 30p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 50, eMGInterlace.kMGStereoLeftRight, "3D 1280x720 HD720 50p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 59.94, eMGInterlace.kMGStereoLeftRight, "3D 1280x720 HD720 59.94p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 60, eMGInterlace.kMGStereoLeftRight, "3D 1280x720 HD720 60p"));
            comboRes.Items.Add(new CResInfo(1440, 1080, 16, 9, 25, eMGInterlace.kMGStereoLeftRightI, "3D 1440x1080 HD1080 (HDV)"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 23.976, eMGInterlace.kMGStereoLeftRight, "3D 1920x1080 HD1080 23.98p"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 24, eMGInterlace.kMGStereoLeftRight, "3D 1920x1080 HD1080 24p"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 25, eMGInterlace.kMGStereoLeftRightI, "3D 1920x1080 HD1080 50i"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 29.97, eMGInterlace.kMGStereoLeftRightI, "3D 1920x1080 HD1080 59.94i"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 30, eMGInterlace.kMGStereoLeftRightI, "3D 1920x1080 HD1080 60i"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 0, 0, 25, eMGInterlace.kMGStereoLeftRight, "3D 1920x1080 HD1080 25p"));

            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 23.976, eMGInterlace.kMGStereoTopBottom, "3D (Top) 1280x720 HD720 23.98p"));        
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 24, eMGInterlace.kMGStereoTopBottom, "3D (Top) 1280x720 HD720 24p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 25, eMGInterlace.kMGStereoTopBottom, "3D (Top) 1280x720 HD720 25p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 29.97, eMGInterlace.kMGStereoTopBottom, "3D (Top) 1280x720 HD720 29.97p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 30, eMGInterlace.kMGStereoTopBottom, "3D (Top) 1280x720 HD720 30p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 50, eMGInterlace.kMGStereoTopBottom, "3D (Top) 1280x720 HD720 50p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 59.94, eMGInterlace.kMGStereoTopBottom, "3D (Top) 1280x720 HD720 59.94p"));
            comboRes.Items.Add(new CResInfo(1280, 720, 16, 9, 60, eMGInterlace.kMGStereoTopBottom, "3D (Top) 1280x720 HD720 60p"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 23.976, eMGInterlace.kMGStereoTopBottom, "3D (Top) 1920x1080 HD1080 23.98p"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 24, eMGInterlace.kMGStereoTopBottom, "3D (Top) 1920x1080 HD1080 24p"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 25, eMGInterlace.kMGStereoTopBottomI, "3D (Top) 1920x1080 HD1080 50i"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 29.97, eMGInterlace.kMGStereoTopBottomI, "3D (Top) 1920x1080 HD1080 59.94i"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 30, eMGInterlace.kMGStereoTopBottomI, "3D (Top) 1920x1080 HD1080 60i"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 0, 0, 25, eMGInterlace.kMGStereoTopBottom, "3D (Top) 1920x1080 HD1080 25p"));

            comboRes.SelectedIndex = 5; //720x576 PAL 4:3

            // Each item's position is its channel count minus one, because SetOutputRes sets
            // nChannels to SelectedIndex + 1; the default index 1 means two channels.
            comboBoxAud.Items.Clear();
            comboBoxAud.Items.Add("1 ch");
            comboBoxAud.Items.Add("2 ch");
            comboBoxAud.Items.Add("3 ch");
            comboBoxAud.Items.Add("4 ch");
            comboBoxAud.Items.Add("5 ch");
            comboBoxAud.Items.Add("6 ch");
            comboBoxAud.Items.Add("7 ch");
            comboBoxAud.Items.Add("8 ch");
            comboBoxAud.SelectedIndex = 1;
        }

        private void FillBack_and_MGSink()
        {
            comboBoxMGSink.Items.Clear();

            comboBoxBack.Items.Clear();
            comboBoxBack.Items.Add("<Media File>");
            comboBoxBack.Items.Add("VideoQ");
            comboBoxBack.Items.Add("Bars");
            comboBoxBack.Items.Add("Bars|Tone1000");
            comboBoxBack.Items.Add("Bars75|Tone1000");
            comboBoxBack.Items.Add("Bars100|Tone1000");
            comboBoxBack.Items.Add("Transparent");
            comboBoxBack.Items.Add("Black");
            comboBoxBack.Items.Add("Blue");
            comboBoxBack.Items.Add("White");
            comboBoxBack.Items.Add("None");

            string bsValue = null;
            try
            {
                m_objPlayout.GetBackground(ref bsValue);
                int i = comboBoxBack.FindStringExact(bsValue); 
                // FindStringExact returns -1 when nothing matches, which falls back to "<Media
                // File>" at index 0. Only the fixed names can match here, because the bridge
                // entries are appended later.
                comboBoxBack.SelectedIndex = i > 0 ? i : 0;
            }
            catch (Exception) { ;}

            try
            {
                // Lists the objects in the sink category and adds each one under the same name to
                // both combos, so either combo can pick the same sink. A failure ends the listing
                // silently and keeps the entries already added.
                MGCORELib.CoMGObjectInfo objList = new MGCORELib.CoMGObjectInfoClass();
                Int32 lCount;
                ((MGCORELib.IMGObjectsInfo)objList).GetObjectsCount(out lCount, (Int32)eMGObjectsCategory.kObjCatMGSink);
                for (Int32 i = 0; i < lCount; i++)
                {
                    String bsName;
                    ((MGCORELib.IMGObjectsInfo)objList).GetObjectName(i, out bsName);

                    comboBoxMGSink.Items.Add("mlbridge://" + bsName);
                    comboBoxBack.Items.Add("mlbridge://" + bsName);
                }
            }
            catch (Exception) { ;}

            // When no sink objects were found, the sink combo is left with no selection.
            if (comboBoxMGSink.Items.Count > 0)
            {
                comboBoxMGSink.SelectedIndex = 0;
            }
        }


        /// <summary>
        /// Runs once per grabber sample. The sample arguments are not used; instead, the playout
        /// level read with index 0 is written as one line, so the log gains one value per sample
        /// while m_fileLevel is set.
        /// </summary>
        private void m_objMLGrabber_OnSampleData(double dblTime, int lMediaTime, int nFlags, int cbSampleData, int pbSampleData)
        {
            if (m_fileLevel != null)
            {
                Double dblLevel = 0;
                m_objPlayout.GetAudioLevel(0, ref dblLevel);
                m_fileLevel.WriteLine(dblLevel);
            }
        }

        private void m_objPlayout_OnPlaylistTag(int nListIndex, double dblTime, string bsTagString)
        {
        }

        /// <summary>
        /// Shuts down in order: the worker threads are interrupted, then capture is closed, then
        /// playout is stopped and closed. If Stop throws, Close is skipped, and the exception is
        /// swallowed so closing continues.
        /// </summary>
        private void FormMain_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
        {
            if (m_theThread1 != null)
            {
                m_theThread1.Interrupt();
            }

            if (m_theThread2 != null)
            {
                m_theThread2.Interrupt();
            }

            CloseCapture();

            try
            {
                m_objPlayout.Stop();
                m_objPlayout.Close();
            }
            catch (Exception) { ;}
        }

        /// <summary>
        /// Playout events may come from a non-UI thread. The handler calls itself again through
        /// Invoke, so the checks below always run on the UI thread, and Invoke blocks the calling
        /// thread until they finish.
        /// </summary>
        private void m_objPlayout_OnEvent(int _lEventCode, int _lParam1, int _lParam2, int _lExtParam)
        {
            // Invoke on a disposed form throws, so events that arrive after disposal are dropped
            // here.
            if (this.IsDisposed)
                return;

            if (this.InvokeRequired)
            {
                m_objPlayout_OnEvent_Callback d = new m_objPlayout_OnEvent_Callback(m_objPlayout_OnEvent);
                this.Invoke(d, new object[] {_lEventCode, _lParam1, _lParam2, _lExtParam});
                return;
            }

            // A completion for the whole list during a conversion stops the conversion and
            // returns. Other completions only log and fall through to the checks below, which
            // cannot match code 1.
            if (_lEventCode == 1)//complete
            {
                System.Console.WriteLine(_lExtParam.ToString() + " complete");

                //file conversion mode
                if (_lExtParam == (int)eMGItemType.kMGItemList)
                {
                    if (m_bFileConvert == true)
                    {
                        StopConversion();
                        return;
                    }
                }
            }

            if (_lEventCode == 16)//open
            {
                System.Console.WriteLine(_lExtParam.ToString() + " open.");

                // List-level open events are skipped; item-level opens pass the event's extra
                // parameter to UpdateCurrentFile.
                if (_lExtParam != (int)eMGItemType.kMGItemList)
                {
                    UpdateCurrentFile(_lExtParam);
                }
            }

            // Position events for the list itself are ignored, so UpdatePos runs only for
            // item-level position updates.
            if (_lEventCode == 32769 &&   //position
                _lExtParam != (int)eMGItemType.kMGItemList)
            {
                UpdatePos();
            }
        }

        private void m_objPlayout_OnCreateObject(String _bsFileName, Object _pMGObject)
        {
        }

        private void m_objPlayout_OnDestroyObject(String _bsFileName, Object _pMGObject)
        {
        }
        /// <summary>
        /// Switches the playout list between double and single buffering. Errors are swallowed
        /// without resetting the checkbox.
        /// </summary>
        private void checkBoxDoubleBuffering_CheckedChanged(object sender, EventArgs e)
        {
            try
            {
                m_objPlayout.SetListMode(checkBoxDoubleBuffering.Checked ? eMGListMode.kMGListDoubleBuffering : eMGListMode.kMGListSingleBuffering);
            }
            catch
            {
            }
        }

        /// <summary>
        /// Builds video and audio output properties from the resolution, key-type and channel
        /// combos and applies them to the playout object; it does nothing while no resolution is
        /// selected.
        /// </summary>
        private void SetOutputRes()
        {
            if (comboRes.SelectedIndex < 0)
                return;

            try
            {
                CResInfo resInfo = (CResInfo)comboRes.SelectedItem;

                MG_VID_PROPS vidProps = new MG_VID_PROPS();

                // Key type index 0 selects UYVY, and every other index selects ARGB32, which
                // carries an alpha channel.
                if (comboBoxKeyType.SelectedIndex == 0)
                {
                    vidProps.fccType = eMGFCC.kMGFOURCC_UYVY;
                }
                else
                {
                    vidProps.fccType = eMGFCC.kMGFOURCC_ARGB32;
                }


                vidProps.nWidth = resInfo.m_nWidth;
                vidProps.nHeight = resInfo.m_nHeight;
                vidProps.nAspectX = resInfo.m_nAspectX;
                vidProps.nAspectY = resInfo.m_nAspectY;
                vidProps.dblRate = resInfo.m_dblFrameRate;
                vidProps.eInterlace = resInfo.m_eInterlace;
                // The output properties set here always request kMGDoNotKeepAspect, whatever the
                // resolution entry holds.
                vidProps.eKeepAspect = eMGKeepAspect.kMGDoNotKeepAspect;

                MG_AUD_PROPS audProps = new MG_AUD_PROPS();

                // The channel count comes from the combo position (index 1, "2 ch", gives 2), and
                // the sample format is fixed at 16-bit, 48,000 Hz.
                audProps.nChannels = comboBoxAud.SelectedIndex + 1;
                audProps.nBitsPerSample = 16;
                audProps.nSamplesPerSec = 48000;

                m_objPlayout.SetOutputProps(ref vidProps, ref audProps);
                // The accepted properties are read back into m_vidProps, which supplies the frame
                // rate to the time converters. If SetOutputProps throws, the read-back is skipped
                // and m_vidProps keeps its previous values.
                m_objPlayout.GetOutputProps(out m_vidProps, out audProps);
            }
            catch (Exception ex)
            {
                MessageBox.Show(this, "Error change output resolution of MG Playout Object.:\n" + ex.ToString(), "MediaLooks MG Playout Demo");
            }
        }
    }
}

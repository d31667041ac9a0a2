/*
 * Drives the C# Live Source demo window end to end through its real Form1, which is reached
 * through the extern alias demo005. Each test shows a fresh form, clicks its controls by name and
 * checks the live source, the capture and streaming sinks and the character generator, all read
 * from the form's private fields. File dialogs are answered ahead of time through Ui.AnswerFile.
 * The custom frame-size dialog is answered by a timer that keeps running while the dialog is
 * modal. Tests that change values under CG_KEY put them back in finally blocks.
 */
extern alias demo005;
using System;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Microsoft.Win32;
using MGLIVESOURCELib;
using TestKit;
using Xunit;
using Form1 = demo005::MGLiveSourceDemo.Form1;

namespace MGLiveSourceDemoCS.Tests
{
    // 005 Live Source Demo (C#), driven through its real Form1 as Main starts it.
    public class Form1Tests : IDisposable
    {
        /// <summary>
        /// Registry key whose DemoMode and DemoPath values two tests change and then restore.
        /// </summary>
        static readonly string CG_KEY = MLCHARGENLib.CoMLCharGenClass.s_arrKeys[1];
        readonly Form1 m_form;
        /// <summary>
        /// Unique for each test instance, so configs, profiles and recordings from different tests
        /// do not collide.
        /// </summary>
        readonly string m_sDir = Path.Combine(Path.GetTempPath(), "mgtest-" + Guid.NewGuid().ToString("N"));

        public Form1Tests()
        {
            Ui.DefaultHardware();
            Directory.CreateDirectory(m_sDir);
            m_form = Ui.Show(new Form1());
        }

        public void Dispose()
        {
            m_form.Close();
            m_form.Dispose();
            // Called again after the form is gone, so the audio-only list set through Ui.Hardware
            // in one test does not reach the next.
            Ui.DefaultHardware();
        }

        T C<T>(string sName) where T : Control { return Ui.Find<T>(m_form, sName); }
        void Click(string sName) { C<Button>(sName).PerformClick(); }
        T Obj<T>(string sName) { return Ui.Field<T>(m_form, sName); }
        CoMGLiveSourceClass Source { get { return Obj<CoMGLiveSourceClass>("m_objMGLiveSource"); } }

        string Device()
        {
            string sName = null;
            // The name is passed by ref, starting at null, and comes back as the source's current
            // video device.
            Source.GetDevice(ref sName, eMGDeviceType.eMediaVideoSource);
            return sName;
        }

        // Answers the custom format dialog (009's FormFormat) with a frame size, as a user would.
        static void AnswerFormat(int nWidth, int nHeight)
        {
            // A forms timer ticks on the UI thread, and a modal dialog runs its own message loop,
            // so ticks keep arriving while ShowDialog blocks the test. For that reason it must be
            // started before the selection that opens the dialog. It polls every 50 for a visible
            // FormFormat.
            Timer timer = new Timer();
            timer.Interval = 50;
            timer.Tick += delegate
            {
                foreach (Form form in Application.OpenForms)
                {
                    if (form.Name != "FormFormat" || !form.Visible)
                        continue;
                    // The timer stops before the answer, so the click that closes the dialog is
                    // never followed by a second answer. If the dialog never opens, polling goes
                    // on.
                    timer.Stop();
                    Ui.Find<NumericUpDown>(form, "numericWidth").Value = nWidth;
                    Ui.Find<NumericUpDown>(form, "numericHeigh").Value = nHeight;
                    Ui.Find<Button>(form, "buttonOk").PerformClick();
                    return;
                }
            };
            timer.Start();
        }

        [Fact]
        public void Devices_LineAndFormats_CustomFormatThroughFormFormat()
        {
            ComboBox vid = C<ComboBox>("comboVidDevice");
            Assert.Equal(new[] { "USB Video Capture", "HD Capture Card" }, Ui.Texts(vid.Items));
            Assert.Equal(new[] { "Line In (Audio Capture)", "HD Capture Card Audio" }, Ui.Texts(C<ComboBox>("comboAudDevice").Items));
            // Choosing the second device switches the source at once and reloads the input lines,
            // giving 'SDI' and 'HDMI'.
            vid.SelectedIndex = 1;
            Assert.Equal("HD Capture Card", Device());
            Assert.Equal(new[] { "SDI", "HDMI" }, Ui.Texts(C<ComboBox>("comboInput").Items));
            C<ComboBox>("comboInput").SelectedIndex = 1;
            C<ComboBox>("comboFormatAud").SelectedIndex = 1;

            ComboBox format = C<ComboBox>("comboFormatVid");
            Assert.Equal("<Custom Format>", format.Items[format.Items.Count - 1]);
            AnswerFormat(640, 480);
            format.Focus();
            // Selecting the last entry opens the dialog that AnswerFormat fills with 640x480. The
            // source's video format index then becomes -1 instead of a list position.
            format.SelectedIndex = format.Items.Count - 1;
            Assert.Equal(-1, Source.CurrentFormat(eMGDeviceType.eMediaVideoSource));

            Click("buttonInit");
            Assert.True(Source.IsStarted);
            Assert.Equal(640, Source.CurrentVideoProps.nWidth);
            Assert.Equal(480, Source.CurrentVideoProps.nHeight);
            Assert.Equal(1, Source.CurrentLine(eMGDeviceType.eMediaVideoSource));
            Assert.Equal(1, Source.CurrentFormat(eMGDeviceType.eMediaAudioSource));
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void InitAndClose_LockAndUnlockDeviceControls()
        {
            Click("buttonInit");
            Assert.True(Source.IsStarted);
            // While the source is initialised, the device controls and Init are locked and the
            // capture group is open. DV is the capture type chosen by default.
            Assert.False(C<ComboBox>("comboVidDevice").Enabled);
            Assert.False(C<Button>("buttonInit").Enabled);
            Assert.True(C<GroupBox>("groupBoxCapture").Enabled);
            Assert.True(C<RadioButton>("OptionDV").Checked);

            Click("buttonClose");
            Assert.False(Source.IsInit);
            Assert.True(C<ComboBox>("comboVidDevice").Enabled);
            Assert.True(C<Button>("buttonInit").Enabled);
            Assert.False(C<GroupBox>("groupBoxCapture").Enabled);
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void SaveAndLoadConfig_RestoresDeviceAndLineAndStarts()
        {
            string sFile = Path.Combine(m_sDir, "live.ml-live");
            C<ComboBox>("comboVidDevice").SelectedIndex = 1;
            C<ComboBox>("comboInput").SelectedIndex = 1;
            Ui.AnswerFile(sFile);
            Click("buttonSave");
            Assert.True(File.Exists(sFile));
            // A file that can't be written is reported.
            Ui.AnswerFile(Path.Combine(m_sDir, new string('x', 300) + ".ml-live"));
            // The over-long name makes this save fail, and a message starting 'Error save config'
            // is expected.
            Click("buttonSave");
            Assert.StartsWith("Error save config", Ui.LastMessage);

            // The device changes after saving, so the load visibly restores HD Capture Card with
            // HDMI. Loading also starts the source.
            C<ComboBox>("comboVidDevice").SelectedIndex = 0;
            Ui.AnswerFile(sFile);
            Click("buttonLoad");
            Assert.Equal("HD Capture Card", C<ComboBox>("comboVidDevice").Text);
            Assert.Equal("HDMI", C<ComboBox>("comboInput").Text);
            Assert.True(Source.IsStarted);
        }

        [Fact]
        public void RegisterVirtualSources_OnlyWhileClosed()
        {
            CheckBox check = C<CheckBox>("checkRegisterVSources");
            check.Checked = true;
            // Registration follows the box while the source is closed. After Init the box is
            // disabled.
            Assert.Equal("MGLive", Source.RegisteredSources);
            check.Checked = false;
            Assert.Null(Source.RegisteredSources);
            Click("buttonInit");
            Assert.False(check.Enabled);
        }

        [Fact]
        public void WmvStreaming_CodecsFormatsPushAndProfile_StartStop()
        {
            Click("buttonInit");
            MLCAPTUREASFLib.CoMLCaptureASFClass sink = Obj<MLCAPTUREASFLib.CoMLCaptureASFClass>("m_objWMVSink");
            Assert.Equal(3, C<ComboBox>("comboVidCodec").Items.Count);
            // Video codec 2 is the one named after Start. Audio codec 1 offers two formats, and
            // the first one is used without being picked.
            C<ComboBox>("comboVidCodec").SelectedIndex = 2;
            C<ComboBox>("comboAudCodec").SelectedIndex = 1;
            Assert.Equal(new[] { "20 kbps, 22 kHz, mono CBR", "16 kbps, 16 kHz, mono CBR" }, Ui.Texts(C<ComboBox>("comboAudFormat").Items));
            C<CheckBox>("checkBoxHTTP").Checked = true;
            C<CheckBox>("checkBoxMMS").Checked = true;
            C<TextBox>("textServerURL").Text = "mms://server/live";

            // Start copies the codec, format, HTTP and server settings into the WMV sink. The
            // record label names the kind of output.
            Click("buttonStart");
            Assert.Empty(Ui.Messages);
            Assert.True(sink.IsStarted);
            Assert.Equal("Windows Media Video 9 Advanced Profile", sink.Props.bsVideoCodecName);
            Assert.Equal("20 kbps, 22 kHz, mono CBR", sink.Props.bsAudioFormat);
            Assert.Equal(1, sink.Publish.bHTTPStreaming);
            Assert.Equal("mms://server/live", sink.Publish.bsServerURL);
            Assert.True(C<Label>("labelRec").Visible);
            Assert.Equal("WMV Streaming", C<Label>("labelRec").Text);
            Click("buttonStop");
            Assert.False(sink.IsStarted);
            Assert.False(C<Label>("labelRec").Visible);

            // A cancelled profile leaves the codec controls on; a chosen one turns them off.
            C<CheckBox>("checkBoxProfile").Checked = true;
            // No answer is prepared for this first dialog, so the box unchecks itself.
            Assert.False(C<CheckBox>("checkBoxProfile").Checked);
            Assert.True(C<ComboBox>("comboVidCodec").Enabled);
            string sProfile = Path.Combine(m_sDir, "live.prx");
            File.WriteAllText(sProfile, "<profile/>");
            Ui.AnswerFile(sProfile);
            C<CheckBox>("checkBoxProfile").Checked = true;
            // With a profile chosen, the codec list is disabled and Start passes the profile path
            // to the sink.
            Assert.False(C<ComboBox>("comboVidCodec").Enabled);
            Click("buttonStart");
            Assert.True(sink.IsStarted);
            Assert.Equal(sProfile, sink.Props.bsASFProfile);
        }

        // Starts a capture to the named file, switches to the next file and stops; the files written.
        string[] Record(string sName, Func<string[]> fnFiles)
        {
            string sPath = Path.Combine(m_sDir, sName);
            Ui.AnswerFile(sPath);
            Click("buttonStartCap");
            Assert.True(C<Label>("labelCapturing").Visible);
            Assert.True(File.Exists(sPath));
            Click("buttonSwitchCap");
            Click("buttonStopCap");
            Assert.False(C<Label>("labelCapturing").Visible);
            Assert.Empty(Ui.Messages);
            // The file list is read only after Stop. It must hold exactly two files: the first one
            // and the one Switch opened.
            string[] arrFiles = fnFiles();
            Assert.Equal(2, arrFiles.Length);
            Assert.True(File.Exists(arrFiles[1]));
            return arrFiles;
        }

        [Fact]
        public void RecordToFile_DvAviAsfMgcap_StartSwitchStop()
        {
            Click("buttonInit");
            DVCAPTURELib.CoDVFileCaptureClass dv = Obj<DVCAPTURELib.CoDVFileCaptureClass>("m_objDVCapture");
            // DV codec index 3 is expected to set eDVProcessing50 on the DV capture object.
            C<ComboBox>("comboVidCodecCap").SelectedIndex = 3;
            Record("dv.avi", () => dv.Files);
            Assert.Equal(DVCAPTURELib.eDVEncodeType.eDVProcessing50, dv.EncodeType);

            AVICAPTURELib.CoAVICaptureClass avi = Obj<AVICAPTURELib.CoAVICaptureClass>("m_objAVICapture");
            // Each radio button chooses a different capture object. AVI starts on '<Uncompressed>'
            // audio, which reaches the object as an empty codec name, with format index 1 as
            // picked.
            C<RadioButton>("OptionAVI").Checked = true;
            Assert.Equal("<Uncompressed>", C<ComboBox>("comboAudCodecCap").Text);
            C<ComboBox>("comboAudFormatCap").SelectedIndex = 1;
            Record("avi.avi", () => avi.Files);
            Assert.Equal("", avi.AudioCodec);
            Assert.Equal(1, avi.AudioFormat);

            MLCAPTUREASFLib.CoMLCaptureASFClass asf = Obj<MLCAPTUREASFLib.CoMLCaptureASFClass>("m_objASFCapture");
            C<RadioButton>("OptionASF").Checked = true;
            C<ComboBox>("comboAudCodecCap").SelectedIndex = 1;
            Assert.Equal(2, C<ComboBox>("comboAudFormatCap").Items.Count);
            Record("file.asf", () => asf.Files);
            Assert.Equal("Windows Media Audio Voice 9", asf.Props.bsAudioCodecName);

            MGCAPTURELib.CoMGCaptureClass mg = Obj<MGCAPTURELib.CoMGCaptureClass>("m_objMGCapture");
            C<RadioButton>("OptionMg").Checked = true;
            Assert.True(C<ComboBox>("comboBoxCapFormat").Items.Count > 0);
            string sExt;
            // The extension comes from the MG capture object, so the file name fits its current
            // format. Each property button records which property page it asked for.
            mg.GetProperties("file-ext", out sExt);
            Record("file" + sExt, () => mg.FilesWritten);
            Click("buttonMuxProps");
            Assert.Equal(MGCAPTURELib.eMGC_Type.eMGCForceVMuxProperty, mg.LastPropertyPage);
            Click("buttonAProps");
            Assert.Equal(MGCAPTURELib.eMGC_Type.eMGCForceACodecProperty, mg.LastPropertyPage);
        }

        [Fact]
        public void StillFrame_NoFrame_NothingSavedNoError()
        {
            Click("buttonInit");
            // With no frame to save, one capture attempt is counted and no error is shown.
            Click("buttonBitmap");
            Assert.Equal(1, Source.FramesCaptured);
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void Preview_GainVuQualityAndGrabberLabels()
        {
            Click("buttonInit");
            Assert.Equal(C<Panel>("panelPreview").Handle.ToInt32(), Source.Window);
            // The grabber and quality labels are updated over time, so each one is polled until
            // its text appears.
            Assert.True(Ui.Until(() => C<Label>("labelVidGrabber").Text.StartsWith("Video grabber: ")));
            Assert.True(Ui.Until(() => C<Label>("labelAudGrabber").Text.StartsWith("Audio grabber: ")));
            Assert.True(Ui.Until(() => C<Label>("labelVidQ").Text.StartsWith("Video:  Rate: 25.00")));
            Assert.True(Ui.Until(() => C<Label>("labelAudQ").Text.StartsWith("Audio:  Buffer: 200 msec")));

            TrackBar left = C<TrackBar>("trackBarLeft");
            left.Value = 10;
            // Setting Value raises no Scroll event, so OnScroll is invoked by reflection for the
            // form to apply the gain.
            typeof(TrackBar).GetMethod("OnScroll", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(left, new object[] { EventArgs.Empty });
            Assert.Equal(10, Source.Gain(0));
            // -20 dB of input plus 10 dB of gain: 4 px per dB above -60 dB.
            Assert.True(Ui.Until(() => C<Label>("labelLevelLeft").Width == 200));

            // Unchecked and then checked, because setting Checked to its current value raises no
            // CheckedChanged and the box may start checked.
            C<CheckBox>("checkKeepAspect").Checked = false;
            C<CheckBox>("checkKeepAspect").Checked = true;
            Assert.True(Source.AspectKept);
            C<CheckBox>("checkBoxVideo").Checked = false;
            Assert.False(Source.VideoEnabled);
            C<CheckBox>("checkBoxAudio").Checked = false;
            Assert.False(Source.AudioEnabled);
        }

        [Fact]
        public void CharacterGenerator_PanelTemplatesCompositionsConfigAndDemoMode()
        {
            MLCHARGENLib.CoMLCharGenClass cg = Obj<MLCHARGENLib.CoMLCharGenClass>("m_objMLCharGen");
            Panel panel = C<Panel>("panelTemplate");
            C<Button>("buttonCG").PerformClick();
            // Opening the template panel widens the form to 10 past the panel's right edge and
            // switches the button text to '<<'.
            Assert.Equal(panel.Right + 10, m_form.Width);
            Assert.Contains("<<", C<Button>("buttonCG").Text);
            Assert.True(panel.Enabled);
            Assert.Equal(new[] { "Broadcast.ml-cgc", "<Browse>" }, Ui.Texts(C<ComboBox>("comboBoxCGDemoFile").Items));

            // Loading shows the logo. Each box or button then shows its own item, and browsing for
            // news sets the news item's content to the chosen file.
            Click("buttonCGLoad");
            Assert.True(cg.IsShown("logo"));
            C<CheckBox>("checkBoxCGTitle").Checked = true;
            Assert.Equal("Put new title here...", cg.ItemProp("title", "title::text"));
            C<CheckBox>("checkBoxCGStocks").Checked = true;
            Assert.True(cg.IsShown("stocks-n-weather"));
            Click("buttonCGShowBanner");
            Assert.True(cg.IsShown("banner"));
            string sNews = Path.Combine(MLCHARGENLib.CoMLCharGenClass.TemplatesFolder, "news.txt");
            Ui.AnswerFile(sNews);
            Click("buttonCGBrowseNews");
            Assert.Equal(sNews, cg.ItemProp("news", "news::content"));

            Click("buttonCGConfig");
            // The config window is kept in a form field and is expected to list five compositions.
            FormCG formCG = Obj<FormCG>("m_formCG");
            Assert.True(formCG.Visible);
            Assert.Equal(5, Ui.Find<ListView>(formCG, "listViewCompositions").Items.Count);
            Click("buttonCGShowPP");
            Assert.Equal(1, cg.PropertiesPageCount);
            Assert.Empty(Ui.Messages);

            CheckBox demo = C<CheckBox>("checkBoxCGDemo");
            try
            {
                demo.Focus();
                // Turning demo mode on writes DemoMode=1 to the registry, disables the template
                // panel and asks for a restart. The finally block puts 0 back so later forms do
                // not start in demo mode.
                demo.Checked = true;
                Assert.Equal(1, Registry.GetValue(CG_KEY, "DemoMode", 0));
                Assert.False(panel.Enabled);
                Assert.StartsWith("You need restart", Ui.LastMessage);
            }
            finally
            {
                Registry.SetValue(CG_KEY, "DemoMode", 0);
            }
        }

        [Fact]
        public void Init_NoVideoDevice_ShowsErrorsAndStaysClosed()
        {
            // Only an audio device is offered. The form reports the missing video device at load,
            // and Init then fails with an empty device name, leaving the source closed and Init
            // enabled.
            Ui.Hardware("audio|Line In (Audio Capture)|Line");
            using (Form1 form = Ui.Show(new Form1()))
            {
                Assert.Equal("No video capture device available", Ui.LastMessage);
                Ui.Find<Button>(form, "buttonInit").PerformClick();
                Assert.StartsWith("Error select '' video device", Ui.LastMessage);
                Assert.False(Ui.Field<CoMGLiveSourceClass>(form, "m_objMGLiveSource").IsInit);
                Assert.True(Ui.Find<Button>(form, "buttonInit").Enabled);
            }
        }

        [Fact]
        public void TemplateFolderMissing_TemplatePanelStaysDisabled()
        {
            // The old value is kept ("" if it is absent) and written back in finally. A DemoPath
            // that points to a missing folder must leave the template list empty and the panel
            // disabled, keep the CG button enabled and raise no message.
            object oPath = Registry.GetValue(CG_KEY, "DemoPath", "");
            Registry.SetValue(CG_KEY, "DemoPath", Path.Combine(m_sDir, "no-templates"));
            try
            {
                using (Form1 form = Ui.Show(new Form1()))
                {
                    Assert.Empty(Ui.Find<ComboBox>(form, "comboBoxCGDemoFile").Items);
                    Assert.False(Ui.Find<Panel>(form, "panelTemplate").Enabled);
                    Assert.True(Ui.Find<Button>(form, "buttonCG").Enabled);
                    Assert.Empty(Ui.Messages);
                }
            }
            finally
            {
                Registry.SetValue(CG_KEY, "DemoPath", oPath);
            }
        }
    }
}

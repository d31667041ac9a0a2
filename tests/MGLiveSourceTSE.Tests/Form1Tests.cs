/*
 * Drives the MGLiveSource TSE sample from the outside. Each test builds Form1 through Start, sets
 * or clicks its named controls, then reads the live source, the time-shift sink and the character
 * generator out of the form's private fields to check what the UI pushed into them. The
 * constructor resets the hardware and writes the char-gen DemoMode and DemoPath registry values
 * before any form exists. Dispose closes the form, if one was started, and writes DemoPath back,
 * so a test that points it elsewhere does not affect the next one. StartBuffer is the shared setup
 * for tests that need a running time-shift buffer.
 */
using System;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using MGTIMESHIFTLib;
using Microsoft.Win32;
using TestKit;
using Xunit;

namespace MGLiveSourceTSE.Tests
{
    // 004 MGLiveSource TSE, driven through its real Form1 as Main creates it.
    public class Form1Tests : IDisposable
    {
        /// <summary>
        /// Registry key at index 1 of the char-gen key table; every registry write in these tests
        /// goes to this key.
        /// </summary>
        static readonly string c_sCGKey = MLCHARGENLib.CoMLCharGenClass.s_arrKeys[1];
        /// <summary>
        /// Set only by Start, so it stays null in a test that never shows the form; Dispose checks
        /// for that.
        /// </summary>
        Form1 m_form;

        public Form1Tests()
        {
            Ui.DefaultHardware();
            // Runs the CoMLCharGenClass type initializer explicitly before its registry values are
            // written below.
            System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(typeof(MLCHARGENLib.CoMLCharGenClass).TypeHandle);
            // Demo mode off and the demo path set to the templates folder; both are written before
            // Start, so the form sees them when it is built.
            Registry.SetValue(c_sCGKey, "DemoMode", 0);
            Registry.SetValue(c_sCGKey, "DemoPath", MLCHARGENLib.CoMLCharGenClass.TemplatesFolder);
        }

        public void Dispose()
        {
            // Skipped when the test never called Start.
            if (m_form != null)
            {
                m_form.Close();
                m_form.Dispose();
            }
            // Undoes MissingTemplateFolder_LeavesCharacterGeneratorClosed, which points DemoPath
            // at a folder that does not exist.
            Registry.SetValue(c_sCGKey, "DemoPath", MLCHARGENLib.CoMLCharGenClass.TemplatesFolder);
            Ui.DefaultHardware();
        }

        /// <summary>
        /// Keeps the shown form in m_form so the helpers below and Dispose can reach it.
        /// </summary>
        Form1 Start()
        {
            m_form = Ui.Show(new Form1());
            return m_form;
        }
        /// <summary>
        /// Looks up a control on the current form by its name and control type.
        /// </summary>
        T Control<T>(string sName) where T : Control { return Ui.Find<T>(m_form, sName); }
        void Click(string sName) { Control<Button>(sName).PerformClick(); }
        /// <summary>
        /// The form's m_objMGLiveSource field, looked up by name on each access, so it reflects
        /// whatever the form holds at that moment.
        /// </summary>
        MGLIVESOURCELib.CoMGLiveSourceClass Live { get { return Ui.Field<MGLIVESOURCELib.CoMGLiveSourceClass>(m_form, "m_objMGLiveSource"); } }
        /// <summary>
        /// The field is read as the CoTSESink interface and cast to CoTSESinkClass to reach members
        /// such as Source, DMOBitrate and StorageUnits that the asserts use.
        /// </summary>
        CoTSESinkClass Sink { get { return (CoTSESinkClass)Ui.Field<CoTSESink>(m_form, "m_objTSESink"); } }
        MLCHARGENLib.CoMLCharGenClass CG { get { return Ui.Field<MLCHARGENLib.CoMLCharGenClass>(m_form, "m_objMLCharGen"); } }

        /// <summary>
        /// GetDevice fills the name through a ref argument; null comes back if the call leaves it
        /// unset.
        /// </summary>
        static string Device(MGLIVESOURCELib.CoMGLiveSourceClass live, MGLIVESOURCELib.eMGDeviceType eType)
        {
            string sName = null;
            live.GetDevice(ref sName, eType);
            return sName;
        }

        /// <summary>Inits the source and starts the buffer into a new .ml-tse file; waits for a second of buffer.</summary>
        string StartBuffer()
        {
            // The source must be initialised before buffering can start.
            Click("buttonInit");
            // The buffer file is placed in the same folder as the test data clip, so later tests
            // can write exported clips next to it.
            string sFile = Path.Combine(Path.GetDirectoryName(Ui.DataFile("clip1.mpg")), "buffer.ml-tse");
            // The path is answered before the click that asks for it.
            Ui.AnswerFile(sFile);
            Click("buttonStart");
            double dblDur = 0;
            // Waits until the sink reports more than 1.2 s recorded. Assert.True fails the test if
            // Ui.Until gives up first.
            Assert.True(Ui.Until(() => { Sink.GetRecordedDuration(ref dblDur); return dblDur > 1.2; }));
            return sFile;
        }

        [Fact]
        public void PickDevices_LineFormatsAndBackupAudio_AreAppliedAtInit()
        {
            Start();
            ComboBox vid = Control<ComboBox>("comboVidDevice");
            // The default hardware offers two video devices, in this order.
            Assert.Equal(new[] { "USB Video Capture", "HD Capture Card" }, Ui.Texts(vid.Items));
            vid.SelectedIndex = 1;
            // After choosing the second device, the input list holds that device's lines.
            Assert.Equal(new[] { "SDI", "HDMI" }, Ui.Texts(Control<ComboBox>("comboInput").Items));
            // Line index 1 is HDMI; the line check after Init expects exactly this index.
            Control<ComboBox>("comboInput").SelectedIndex = 1;
            Control<ComboBox>("comboFormatVid").SelectedIndex = 2;
            Control<ComboBox>("comboAudDevice").SelectedIndex = 1;
            Control<ComboBox>("comboFormatAud").SelectedIndex = 1;
            // Audio device 2 follows the video device by itself, without being set.
            Assert.Equal("HD Capture Card Audio", Control<ComboBox>("comboAudDevice2").Text);
            Control<ComboBox>("comboAudDevice3").SelectedIndex = 0;

            Click("buttonInit");
            Assert.Empty(Ui.Messages);
            // None of the choices take effect until Init; they are all checked only after that
            // click.
            Assert.Equal("HD Capture Card", Device(Live, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Video));
            Assert.Equal(1, Live.CurrentLine(MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Video));
            // The video format at index 2 of comboFormatVid is expected to be 1920 pixels wide.
            Assert.Equal(1920, Live.CurrentVideoProps.nWidth);
            Assert.Equal("HD Capture Card Audio", Device(Live, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Audio));
            Assert.Equal(1, Live.CurrentFormat(MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Audio));
            Assert.Equal("HD Capture Card Audio", Device(Live, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Audio2));
            // Audio device 3 at index 0 is the line-in device.
            Assert.Equal("Line In (Audio Capture)", Device(Live, MGLIVESOURCELib.eMGDeviceType.eMGLS_DT_Audio3));
        }

        [Fact]
        public void OpenClose_StartsPreviewWithSwitches_AndCloses()
        {
            Start();
            Click("buttonInit");
            Assert.True(Live.IsStarted);
            // The preview panel's window handle is compared as an int with the live source's
            // Window.
            Assert.Equal(Control<Panel>("panelPreview").Handle.ToInt32(), Live.Window);
            // Init also adds the character generator to the live source's filters and binds the
            // sink to the source.
            Assert.Contains(CG, Live.Filters);
            Assert.Same(Live, Sink.Source);
            Assert.True(Control<Panel>("panelTSE").Enabled);
            Assert.False(Control<Button>("buttonInit").Enabled);
            // These checkboxes apply at once, with no further click.
            Control<CheckBox>("checkBoxVideo").Checked = false;
            Control<CheckBox>("checkBoxAudio").Checked = true;
            Assert.False(Live.VideoEnabled);
            Assert.True(Live.AudioEnabled);

            Click("buttonClose");
            Assert.False(Live.IsInit);
            // Close unbinds the sink from the source and lets Init be clicked again.
            Assert.Null(Sink.Source);
            Assert.True(Control<Button>("buttonInit").Enabled);
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void Buffer_CodecRateMemoryStorage_StartWritesFileAndBannerShowsRange()
        {
            Start();
            ComboBox codec = Control<ComboBox>("comboVidCodec");
            Assert.Equal("<Uncompressed>", codec.Text);
            // Selected by its exact text, so the order of the codec list does not matter.
            codec.SelectedIndex = codec.FindStringExact("WMVideo9 Encoder DMO");
            Control<NumericUpDown>("numericRate").Value = 2000;
            Control<NumericUpDown>("numericMemory").Value = 20;
            Control<NumericUpDown>("numericMaxSize").Value = 120;
            string sFile = StartBuffer();

            string sCodec = null;
            Sink.GetVideoCodec(ref sCodec);
            Assert.Equal("WMVideo9 Encoder DMO", sCodec);
            // The rate box is in kbit/s: 2000 × 1024 = 2,048,000.
            Assert.Equal(2000 * 1024, Sink.DMOBitrate);
            // The memory box is in MB: 20 × 1024 × 1024 = 20,971,520 bytes.
            Assert.Equal(20 * 1024 * 1024, Sink.MemoryBufferSize);
            // The size box is taken as a count of seconds, not bytes.
            Assert.Equal(120, Sink.StorageSize);
            Assert.Equal(eTimeShiftUnits.eTSS_Seconds, Sink.StorageUnits);
            Assert.Contains("codec: WMVideo9 Encoder DMO", File.ReadAllText(sFile));
            // The status label only gets the "Available Time: [" text after buffering runs for a
            // while, so the test waits for it.
            Assert.True(Ui.Until(() => Control<Label>("labelRec").Text.Contains("Available Time: [")));
            Assert.False(Control<Button>("buttonStart").Enabled);
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void VirtualSource_SliderAndTypedDelay()
        {
            Start();
            StartBuffer();
            Control<CheckBox>("checkBoxRegVirtual").Checked = true;
            TrackBar slider = Control<TrackBar>("trackBarTSOffset");
            slider.Value = 5;
            // Setting TrackBar.Value does not raise Scroll, so the protected OnScroll is called by
            // reflection to act like the user dragging the slider.
            typeof(TrackBar).GetMethod("OnScroll", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(slider, new object[] { EventArgs.Empty });
            double dblOffset = 0;
            MG_DATETIME tm = new MG_DATETIME();
            Sink.GetTSEVirtualSourceOffset("TSE Sample", ref dblOffset, ref tm);
            // Slider position 5 is expected to give an offset within 0.5 to 10 seconds.
            Assert.InRange(dblOffset, 0.5, 10.0);
            // The offset box mirrors the slider's offset to two decimals.
            Assert.Equal((decimal)dblOffset, Math.Round(Control<NumericUpDown>("numericVirtualOffset").Value, 2), 2);

            Control<NumericUpDown>("numericVirtualOffset").Value = 0.25m;
            // A typed offset is only applied when buttonSetOffset is clicked.
            Click("buttonSetOffset");
            Sink.GetTSEVirtualSourceOffset("TSE Sample", ref dblOffset, ref tm);
            Assert.Equal(0.25, dblOffset);
            // The position label shows the new 0.25 s delay as "00.25 sec.".
            Assert.True(Ui.Until(() => Control<Label>("labelTSPos").Text.Contains("00.25 sec.")));

            Control<CheckBox>("checkBoxRegVirtual").Checked = false;
            // Once the virtual source is unregistered, asking for its offset by name throws.
            Assert.Throws<ArgumentException>(() => Sink.GetTSEVirtualSourceOffset("TSE Sample", ref dblOffset, ref tm));
        }

        [Fact]
        public void ExportClip_AviByOffset_AsfByTimeWithProfile_WritesClips()
        {
            Start();
            string sDir = Path.GetDirectoryName(StartBuffer());
            // Exports 0.5 s starting 1 s back in the buffer; StartBuffer made sure more than 1.2 s
            // was recorded.
            Control<NumericUpDown>("numericTSEOffset").Value = 1;
            Control<NumericUpDown>("numericTSEDuration").Value = 0.5m;
            Button rec = Control<Button>("buttonTSERec");
            Ui.AnswerFile(Path.Combine(sDir, "clip.avi"));
            rec.PerformClick();
            // The button text flips at once, then returns to "Record" by itself once the short
            // clip is done.
            Assert.Equal("Stop Rec", rec.Text);
            Assert.True(Ui.Until(() => rec.Text == "Record"));
            Assert.Contains("Recorded: ", Control<Label>("labelTSERec").Text);
            string sAvi = File.ReadAllText(Path.Combine(sDir, "clip.avi"));
            Assert.Contains("AVI clip", sAvi);
            // A clip that ends on its own is expected to write "state: complete".
            Assert.Contains("state: complete", sAvi);

            string sProfile = Path.Combine(sDir, "profile.prx");
            File.WriteAllText(sProfile, "profile");
            // Choosing ASF asks for a profile file, so its answer comes before the radio click and
            // before the answer for the output file.
            Ui.AnswerFile(sProfile);
            Control<RadioButton>("radioButtonASF").PerformClick();
            Control<CheckBox>("checkBoxRecompress").Checked = true;
            // With the time option on, the start comes from the date picker instead of the offset
            // box.
            Control<CheckBox>("checkBoxUseTime").Checked = true;
            Control<DateTimePicker>("dateTimeTSEStart").Value = DateTime.Now;
            Ui.AnswerFile(Path.Combine(sDir, "clip.asf"));
            rec.PerformClick();
            Assert.Equal("Stop Rec", rec.Text);
            // The second click stops the export by hand, which is why the file reads "state:
            // stopped", not complete.
            rec.PerformClick();
            Assert.Equal("Record", rec.Text);
            string sAsf = File.ReadAllText(Path.Combine(sDir, "clip.asf"));
            Assert.Contains("ASF clip", sAsf);
            Assert.Contains("profile " + sProfile, sAsf);
            Assert.Contains("state: stopped", sAsf);
        }

        [Fact]
        public void CharacterGenerator_TemplatesItemsBannerFormCGAndPropertyPage()
        {
            Start();
            Button cg = Control<Button>("buttonCG");
            int nWidth = m_form.Width;
            cg.PerformClick();
            // Opening the CG config widens the form and changes the button to "CG Config <<".
            Assert.True(m_form.Width > nWidth);
            Assert.Equal("CG Config <<", cg.Text);
            ComboBox files = Control<ComboBox>("comboBoxCGDemoFile");
            // The list holds the template found in the DemoPath folder, plus a "<Browse>" entry.
            Assert.Equal(new[] { "LogoDemo.ml-cgc", "<Browse>" }, Ui.Texts(files.Items));
            Click("buttonCGLoad");
            // This template only has a logo item, so only that checkbox is enabled.
            Assert.True(Control<CheckBox>("checkBoxCGLogo").Enabled);
            Assert.False(Control<CheckBox>("checkBoxCGTitle").Enabled);

            // With "<Browse>" selected, Load uses the answered file.
            files.SelectedIndex = 1;
            string sBroadcast = Path.Combine(MLCHARGENLib.CoMLCharGenClass.TemplatesFolder, "Broadcast.ml-cgc");
            Ui.AnswerFile(sBroadcast);
            Click("buttonCGLoad");
            Assert.Equal(sBroadcast, CG.LoadedFile);
            Control<CheckBox>("checkBoxCGLogo").Checked = true;
            Control<TextBox>("textBoxTitle").Text = "Evening news";
            Control<CheckBox>("checkBoxCGTitle").Checked = true;
            Control<CheckBox>("checkBoxCGStocks").Checked = true;
            Control<CheckBox>("checkBoxCGNews").Checked = true;
            // Each checkbox shows its matching template item.
            Assert.True(CG.IsShown("logo") && CG.IsShown("title") && CG.IsShown("stocks-n-weather") && CG.IsShown("news"));
            Assert.Equal("Evening news", CG.ItemProp("title", "title::text"));
            Control<CheckBox>("checkBoxCGNews").Checked = false;
            Assert.False(CG.IsShown("news"));

            Control<TextBox>("textBoxBannerTitle").Text = "Breaking";
            Control<TextBox>("textBoxBannerContent").Text = "line 1\r\nline 2";
            Control<NumericUpDown>("numericShowTime").Value = 1;
            Click("buttonCGShowBanner");
            Assert.True(CG.IsShown("banner"));
            // CR/LF line breaks in the banner text become "<br/>".
            Assert.Equal("line 1<br/>line 2", CG.ItemProp("banner", "banner-content::text"));
            // A show time of 1 hides the banner again; the wait is allowed up to 6000 ms.
            Assert.True(Ui.Until(() => !CG.IsShown("banner"), 6000));

            Click("buttonCGConfig");
            FormCG formCG = Ui.Field<FormCG>(m_form, "m_formCG");
            Assert.True(formCG.Visible);
            // The CG config window is expected to list five compositions for this template.
            Assert.Equal(5, Ui.Find<ListView>(formCG, "listViewCompositions").Items.Count);
            Click("buttonCGShowPP");
            Assert.Equal(1, CG.PropertiesPageCount);
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void NoVideoDevice_IsReportedAtStartAndAtInit()
        {
            // Hardware with a single audio device and no video device.
            Ui.Hardware("audio|Line In (Audio Capture)|Line");
            Start();
            // The missing video device is reported as soon as the form is shown, and again at
            // Init.
            Assert.Contains("No video capture device available", Ui.Messages);
            Assert.Empty(Control<ComboBox>("comboVidDevice").Items);
            Assert.False(Control<ComboBox>("comboInput").Enabled);
            Assert.Equal(new[] { "Line In (Audio Capture)" }, Ui.Texts(Control<ComboBox>("comboAudDevice").Items));
            Control<Button>("buttonInit").PerformClick();
            // The device name in the message is empty because nothing could be selected.
            Assert.StartsWith("Error select '' video device", Ui.LastMessage);
            Assert.False(Live.IsInit);
        }

        [Fact]
        public void MissingTemplateFolder_LeavesCharacterGeneratorClosed()
        {
            // Set before Start so the form is built against a templates folder that does not
            // exist. Dispose points DemoPath back.
            Registry.SetValue(c_sCGKey, "DemoPath", "/nonexistent/templates");
            Start();
            Assert.False(Control<Button>("buttonCG").Enabled);
            Assert.False(Control<Panel>("panelTemplate").Enabled);
            Assert.Empty(Control<ComboBox>("comboBoxCGDemoFile").Items);
        }
    }
}

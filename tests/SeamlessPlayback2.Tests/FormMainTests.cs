using System;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using MGPLAYOUTLib;
using Microsoft.Win32;
using SeamlessPlayback2;
using TestKit;
using Xunit;

namespace SeamlessPlayback2.Tests
{
    // 001 Seamless Playback (C#), driven through its real FormMain as Program.Main creates it.
    public class FormMainTests : IDisposable
    {
        readonly FormMain m_form;
        readonly CoMGPlayoutClass m_objStudio = new CoMGPlayoutClass();   // another program's playout, a sink to add

        public FormMainTests()
        {
            Ui.DefaultHardware();
            // A fresh folder per test instance; the "N" format gives 32 hex digits with no dashes,
            // so the name is a single path segment.
            Environment.SetEnvironmentVariable("MG_STUB_OBJECTS", Path.Combine(Path.GetTempPath(), "mgtest-obj-" + Guid.NewGuid().ToString("N")));
            Registry.SetValue(MLCHARGENLib.CoMLCharGenClass.s_arrKeys[0], "DemoMode", 0);
            Registry.SetValue(MLCHARGENLib.CoMLCharGenClass.s_arrKeys[0], "DemoPath", MLCHARGENLib.CoMLCharGenClass.TemplatesFolder);
            // Has to run before the form is created, because the sink combo is expected to offer
            // this playout by default.
            m_objStudio.Init(new object(), "Studio");
            m_form = Ui.Show(new FormMain());
        }

        public void Dispose()
        {
            // The form is closed before the Studio playout it may have added as a sink.
            m_form.Close();
            m_form.Dispose();
            m_objStudio.Close();
            // Undoes CharGen_TemplatesOverlaysBrowseAndDemoMode, which turns demo mode on through
            // the form.
            Registry.SetValue(MLCHARGENLib.CoMLCharGenClass.s_arrKeys[0], "DemoMode", 0);
            // Setting the variable to null removes it from the process.
            Environment.SetEnvironmentVariable("MG_STUB_OBJECTS", null);
        }

        /// <summary>
        /// Control lookup by name on the form; F below reads one of the form's fields by name.
        /// </summary>
        T C<T>(string sName) where T : Control { return Ui.Find<T>(m_form, sName); }
        T F<T>(string sName) { return Ui.Field<T>(m_form, sName); }
        void Click(string sName) { C<Button>(sName).PerformClick(); }
        CoMGPlayoutClass Playout { get { return F<CoMGPlayoutClass>("m_objPlayout"); } }
        ListView.ListViewItemCollection Rows { get { return C<ListView>("listFiles").Items; } }
        /// <summary>Texts of a row's columns from nFirst on, nCount of them (all when -1).</summary>
        string[] Cells(int nRow, int nFirst = 0, int nCount = -1)
        {
            ListViewItem item = Rows[nRow];
            // With nCount -1 the array runs from nFirst to the last cell. For example, an 8-cell
            // row with Cells(0) gives 8 texts, and Cells(0, 1, 2) gives cells 1 and 2.
            string[] arr = new string[nCount < 0 ? item.SubItems.Count - nFirst : nCount];
            for (int i = 0; i < arr.Length; i++)
                arr[i] = item.SubItems[nFirst + i].Text;
            return arr;
        }

        /// <summary>Raises a control's event as the user's action would (OnClick, OnScroll, OnDragDrop...).</summary>
        static void Raise(Control ctrl, string sMethod, EventArgs args)
        {
            // The handlers are protected, so they are found by reflection using the method name
            // and the argument's runtime type; for example, DragEventArgs picks
            // OnDragDrop(DragEventArgs). Ui.Pump(50) follows so work queued by the handler gets a
            // turn.
            ctrl.GetType().GetMethod(sMethod, BindingFlags.Instance | BindingFlags.NonPublic, null, new[] { args.GetType() }, null).Invoke(ctrl, new object[] { args });
            Ui.Pump(50);
        }

        /// <summary>
        /// Unlike Click, this goes through OnClick, so it works on any control. On a CheckBox it
        /// toggles Checked the way a real click does.
        /// </summary>
        void UserClick(string sName) { Raise(C<Control>(sName), "OnClick", EventArgs.Empty); }

        void Drop(params string[] arrPaths)
        {
            // Hands the form a FileDrop DataObject with Copy as both the allowed and the chosen
            // effect, the same as files dropped from outside.
            Raise(m_form, "OnDragDrop", new DragEventArgs(new DataObject(DataFormats.FileDrop, arrPaths), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy));
        }

        string[] AddClips(params string[] arrNames)
        {
            // Converts the bare names into data file paths.
            string[] arrPaths = Array.ConvertAll(arrNames, Ui.DataFile);
            foreach (string sPath in arrPaths)
            {
                // Each path is answered right before its own btAdd click, so every click adds one
                // file.
                Ui.AnswerFile(sPath);
                Click("btAdd");
            }
            return arrPaths;
        }

        void Select(int nRow)
        {
            // Selecting a row is followed by a pump so the form's selection handlers run before
            // the next step.
            Rows[nRow].Selected = true;
            Ui.Pump(50);
        }

        eMGState State()
        {
            MGO_INFO info;
            // The playout's state is read fresh from GetInfo on each call.
            Playout.GetInfo(out info);
            return info.eState;
        }

        string LabelFile { get { return C<Label>("labelFile").Text; } }

        [Fact]
        public void Start_ListsChoicesAndRunsPlayoutOnPreviewPanel()
        {
            ComboBox res = C<ComboBox>("comboRes");
            Assert.Equal("720x576 PAL 4:3", res.Text);
            Assert.Contains("1024x768 XGA", Ui.Texts(res.Items));
            Assert.Contains("1280x720 HD720 23.98p", Ui.Texts(res.Items));
            Assert.Equal("Bars", C<ComboBox>("comboBoxBack").Text);
            // The Studio playout made in the constructor is offered as the default sink.
            Assert.Equal("mlbridge://Studio", C<ComboBox>("comboBoxMGSink").Text);
            Assert.Equal(new[] { "DV Deck (IEEE 1394)", "DeckLink Studio [SDI]", "DeckLink Studio [HDMI]", "DeckLink Duo (2) [SDI]" },
                Ui.Texts(C<ComboBox>("comboOutput").Items));
            // The playout is already running on the preview panel with an empty list.
            Assert.Equal(eMGState.eMGState_Running, State());
            Assert.Equal(C<Panel>("panelPreview").Handle.ToInt32(), Playout.Window);
            Assert.NotNull(C<Button>("buttonUp").Image);
            Assert.NotNull(C<PictureBox>("pictureLogo").Image);
            Assert.Equal(1, F<ImageList>("imageIcons").Images.Count);
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void Add_FileDropSinkAndTag_ShowRows()
        {
            string sClip = AddClips("clip1.mpg")[0];
            string sDrop = Ui.DataFile("clip2.avi");
            Drop(sDrop);
            Click("buttonAddSink");
            C<ComboBox>("comboBoxTag").Text = "break";
            Click("buttonAddTag");
            // Cells 3 and 4 are expected to run on from row to row: clip1 covers 00:00:00:00 to
            // 00:00:02:01, and clip2 (next line) starts at 00:00:02:01.
            Assert.Equal(new[] { "clip1.mpg", "00:00:00:00", "(00:00:02:01)", "00:00:00:00", "00:00:02:01", "64x48@25.00p, 48.00 KHz 2 Ch 16 Bit", sClip, "ready" }, Cells(0));
            Assert.Equal(new[] { "clip2.avi", "00:00:00:00", "10:00:00:00", "00:00:02:01", "00:00:03:00" }, Cells(1, 0, 5));
            // The sink row shows its mlbridge address in the path column, and the tag row shows
            // the tag in angle brackets.
            Assert.Equal("mlbridge://Studio", Rows[2].SubItems[6].Text);
            Assert.Equal("<break>", Rows[3].SubItems[6].Text);
            // Separate audio: the row shows the audio file's format.
            C<CheckBox>("checkBoxSepAV").Checked = true;
            // With separate audio, one btAdd asks for two files, video first and then audio,
            // answered in that order.
            Ui.AnswerFile(Ui.DataFile("clip1.mpg"));
            Ui.AnswerFile(Ui.DataFile("clip2.avi"));
            Click("btAdd");
            // The expected format combines clip1's video with clip2's 8 kHz audio.
            Assert.Equal("64x48@25.00p, 8.00 KHz 2 Ch 16 Bit", Rows[4].SubItems[5].Text);
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void Edit_MoveSetInOutRemoveAndClear()
        {
            AddClips("clip1.mpg", "clip2.avi");
            Select(1);
            Click("buttonUp");
            Assert.Equal(new[] { "clip2.avi", "clip1.mpg" }, Ui.Texts(Rows));
            Click("buttonDown");
            Assert.Equal(new[] { "clip1.mpg", "clip2.avi" }, Ui.Texts(Rows));

            Select(0);
            TextBox boxIn = C<TextBox>("textBoxIn");
            // "1:0" is expected to be normalised to 00:00:01:00 when Return is pressed.
            boxIn.Text = "1:0";
            Raise(boxIn, "OnKeyDown", new KeyEventArgs(Keys.Return));
            Assert.Equal("00:00:01:00", boxIn.Text);
            C<TextBox>("textBoxOut").Text = "00:00:01:12";
            Click("btSetInOut");
            // Cells 1 and 2 of the row hold the In and Out points.
            Assert.Equal(new[] { "00:00:01:00", "00:00:01:12" }, Cells(0, 1, 2));

            Select(1);
            Click("buttonRemove");
            Assert.Equal(new[] { "clip1.mpg" }, Ui.Texts(Rows));
            Click("btResetAll");
            Assert.Empty(Rows);
            int nCount;
            // Clearing the rows is also expected to empty the playout's own file list.
            Playout.GetFileCount(out nCount);
            Assert.Equal(0, nCount);
        }

        [Fact]
        public void Playlist_SavedAndLoadedBack()
        {
            string[] arrClips = AddClips("clip1.mpg", "clip2.avi");
            string sList = Path.Combine(Path.GetDirectoryName(arrClips[0]), "list.mlp");
            Ui.AnswerFile(sList);
            Click("buttonSave");
            // The saved playlist contains the clips' full paths.
            Assert.Contains(arrClips[1], File.ReadAllText(sList));
            Click("btResetAll");
            Ui.AnswerFile(sList);
            Click("buttonLoad");
            Assert.Equal(new[] { "clip1.mpg", "clip2.avi" }, Ui.Texts(Rows));
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void Transport_PlayPauseJumpSeekStop()
        {
            AddClips("clip1.mpg", "clip2.avi");
            Click("btPlay");
            Assert.Equal(eMGState.eMGState_Running, State());
            Assert.True(Ui.Until(() => LabelFile.StartsWith("clip1.mpg [")));
            // DimGray marks the row that is playing.
            Assert.Equal(System.Drawing.Color.DimGray, Rows[0].BackColor);
            Assert.True(Ui.Until(() => C<TrackBar>("trackCurrent").Value > 0 && !C<Label>("labelPosAll").Text.StartsWith("00:00:00:00")));

            Button pause = C<Button>("btPause");
            pause.PerformClick();
            Assert.Equal(eMGState.eMGState_IN_PAUSE, State());
            Assert.Equal("Continue", pause.Text);
            pause.PerformClick();
            Assert.Equal("Pause", pause.Text);

            Select(1);
            // Double-clicking the list switches playback to the selected row; the context menu
            // item does the same further down.
            Raise(C<ListView>("listFiles"), "OnDoubleClick", EventArgs.Empty);
            Assert.True(Ui.Until(() => LabelFile.StartsWith("clip2.avi [")));
            Assert.Equal(System.Drawing.Color.DimGray, Rows[1].BackColor);
            Select(0);
            F<ToolStripMenuItem>("switchToFileToolStripMenuItem").PerformClick();
            Assert.True(Ui.Until(() => LabelFile.StartsWith("clip1.mpg [")));

            TrackBar all = C<TrackBar>("trackAll");
            // Position 800 on the whole-list slider is expected to land inside clip2.
            all.Value = 800;
            Raise(all, "OnScroll", EventArgs.Empty);
            Assert.True(Ui.Until(() => LabelFile.StartsWith("clip2.avi [")));
            Click("btStop");
            Assert.Equal(eMGState.eMGState_Stopped, State());
        }

        [Fact]
        public void Options_LoopDoubleBufferingNoFileCheck()
        {
            eMGPlayingMode eMode;
            int bLoop;
            eMGListMode eList;
            Playout.GetPlayingMode(out eMode, out bLoop);
            Playout.GetListMode(out eList);
            // Loop and double buffering are both on at startup.
            Assert.Equal(new object[] { 1, eMGListMode.kMGListDoubleBuffering }, new object[] { bLoop, eList });
            C<CheckBox>("checkLoop").Checked = false;
            C<CheckBox>("checkBoxDoubleBuffering").Checked = false;
            C<CheckBox>("checkBoxNoCheck").Checked = true;
            Playout.GetPlayingMode(out eMode, out bLoop);
            Playout.GetListMode(out eList);
            Assert.Equal(new object[] { 0, eMGListMode.kMGListSingleBuffering }, new object[] { bLoop, eList });
            // With file checking off, a path that does not exist is still added without a message
            // and is marked "not checked". Add_MissingFileOrSink_RefusedWithMessage shows the
            // checked case.
            Drop("/nonexistent/later.mpg");
            Assert.True(Ui.Until(() => Rows.Count == 1));
            Assert.Equal("not checked", Rows[0].SubItems[7].Text);
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void OutputFormat_ResolutionKeyAndChannelsReadBack()
        {
            ComboBox res = C<ComboBox>("comboRes");
            // 1080 50i gives 16:9 with upper field first. Key type index 1 turns the colour format
            // into ARGB32, and audio index 5 gives 6 channels.
            res.SelectedIndex = res.FindStringExact("1920x1080 HD1080 50i");
            C<ComboBox>("comboBoxKeyType").SelectedIndex = 1;
            C<ComboBox>("comboBoxAud").SelectedIndex = 5;
            MG_VID_PROPS vid;
            MG_AUD_PROPS aud;
            Playout.GetOutputProps(out vid, out aud);
            Assert.Equal(new[] { 1920, 1080, 16, 9 }, new[] { vid.nWidth, vid.nHeight, vid.nAspectX, vid.nAspectY });
            Assert.Equal(eMGInterlace.kMGUpperFieldFirst, vid.eInterlace);
            Assert.Equal(eMGFCC.kMGFOURCC_ARGB32, vid.fccType);
            Assert.Equal(6, aud.nChannels);
            // Auto takes the first file's format and keeps the key's colour format.
            AddClips("clip1.mpg");
            // Auto takes clip1's 64x48 size, but the key's ARGB32 colour format is kept.
            res.SelectedIndex = res.FindStringExact("Auto (as in first file)");
            Playout.GetOutputProps(out vid, out aud);
            Assert.Equal(new[] { 64, 48 }, new[] { vid.nWidth, vid.nHeight });
            Assert.Equal(eMGFCC.kMGFOURCC_ARGB32, vid.fccType);
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void Background_NamedAndMediaFile()
        {
            ComboBox back = C<ComboBox>("comboBoxBack");
            back.SelectedItem = "Black";
            string sBack = null;
            Playout.GetBackground(ref sBack);
            Assert.Equal("Black", sBack);
            string sClip = Ui.DataFile("clip2.avi");
            Ui.AnswerFile(sClip);
            // Index 0 asks for a media file to use as the background; the file is answered before
            // the selection.
            back.SelectedIndex = 0;
            Playout.GetBackground(ref sBack);
            Assert.Equal(sClip, sBack);
        }

        [Fact]
        public void Output_DeckLinkWithKeyingThenDVDevice()
        {
            ComboBox output = C<ComboBox>("comboOutput");
            output.SelectedIndex = 2;
            C<CheckBox>("checkOutput").Checked = true;
            // Key type index 2 is expected to turn alpha blending on at level 255.
            C<ComboBox>("comboBoxKeyType").SelectedIndex = 2;
            MGDECKLINKLib.CoDeckLinkSinkClass sink = F<MGDECKLINKLib.CoDeckLinkSinkClass>("m_objDLCapture");
            Assert.True(sink.IsRunning);
            Assert.Equal("DeckLink Studio", sink.DeviceName);
            Assert.Equal(1, sink.Line);
            Assert.Equal(1, sink.AlphaBlendModeOn);
            Assert.Equal(255, sink.AlphaLevel);
            Assert.True(C<ComboBox>("comboKeyInputDL").Enabled);

            // Moving to the DV deck starts DV output, and clearing checkOutput stops it.
            output.SelectedIndex = 0;
            DVCAPTURELib.CoDVTapeCaptureClass dv = F<DVCAPTURELib.CoDVTapeCaptureClass>("m_objDVCapture");
            Assert.True(dv.IsStarted);
            Assert.Equal("DV Deck (IEEE 1394)", dv.Device);
            C<CheckBox>("checkOutput").Checked = false;
            Assert.False(dv.IsStarted);
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void Streaming_HttpAndRtmpOnOff()
        {
            MLCAPTUREASFLib.CoMLCaptureASFClass asf = F<MLCAPTUREASFLib.CoMLCaptureASFClass>("m_objASFCapture");
            UserClick("checkBoxHTTP");
            Assert.True(asf.IsStarted);
            Assert.Equal(1, asf.Publish.bHTTPStreaming);
            // The HTTP port is taken from numericPort when streaming starts.
            Assert.Equal((int)C<NumericUpDown>("numericPort").Value, asf.Publish.nHTTPPort);
            UserClick("checkBoxHTTP");
            Assert.False(asf.IsStarted);

            RTMPCAPTURELib.CoRTMPCaptureClass rtmp = F<RTMPCAPTURELib.CoRTMPCaptureClass>("m_objFMECapture");
            UserClick("checkBoxRTMP");
            Assert.True(rtmp.IsRunning);
            Assert.Equal(C<TextBox>("textBoxRTMPLink").Text, rtmp.Url);
            Assert.True(F<Timer>("timerStreaming").Enabled);
            UserClick("checkBoxRTMP");
            Assert.False(rtmp.IsRunning);
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void Convert_ListToAsfAndAviFiles()
        {
            string sClip = AddClips("clip1.mpg")[0];
            Button convert = C<Button>("buttonConvert");
            foreach (string sName in new[] { "out.wmv", "out.avi" })
            {
                string sOut = Path.Combine(Path.GetDirectoryName(sClip), sName);
                // FilterIndex 2 chooses AVI and 1 chooses WMV, matching each output file's
                // extension.
                F<SaveFileDialog>("saveFileConvert").FilterIndex = sName.EndsWith(".avi") ? 2 : 1;
                Ui.AnswerFile(sOut);
                convert.PerformClick();
                Assert.Equal("Stop Conversion", convert.Text);
                Assert.True(Ui.Until(() => C<Label>("labelFileConvert").Text.StartsWith("CONVERSION: ")));
                // A conversion may take up to 8000 ms; the button text returning to its idle label
                // marks the end.
                Assert.True(Ui.Until(() => convert.Text == "Convert to WMV or AVI File", 8000));
                Assert.True(new FileInfo(sOut).Length > 0);
                // Streaming and output panels are enabled again after each conversion.
                Assert.True(C<Panel>("panelStreaming").Enabled && C<Panel>("panelOutput").Enabled);
            }
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void Preview_TypeSwitchesVolumeGainAndStatistics()
        {
            // Preview type index 2 is expected to start the preview on the playout with start
            // flags 1.
            C<ComboBox>("comboBoxPreviewType").SelectedIndex = 2;
            MGCORELib.CoMGPreviewClass preview = F<MGCORELib.CoMGPreviewClass>("m_objPreview");
            Assert.True(preview.IsStarted);
            Assert.Equal(1, preview.StartFlags);
            Assert.Same(Playout, preview.Source);
            UserClick("checkKeepAspect");
            Assert.True(preview.KeepsAspect);
            UserClick("checkBoxAudio");
            Assert.False(preview.AudioEnabled);
            Click("buttonFullScreen");
            int bFull;
            preview.IsFullScreen(0, out bFull);
            Assert.Equal(1, bFull);
            TrackBar volume = C<TrackBar>("trackBarAudio");
            volume.Value = 50;
            Raise(volume, "OnScroll", EventArgs.Empty);
            // Volume slider 50 maps to a volume of 0.5 and a "50%" label.
            Assert.Equal(0.5, preview.Volume(0));
            Assert.Equal("50%", C<Label>("labelAudioVolume").Text);
            Assert.True(Ui.Until(() => C<Label>("labelVidQ").Text.StartsWith("  Rate: 25.00")));

            TrackBar gain = C<TrackBar>("trackBarLeft");
            gain.Value = 5;
            Raise(gain, "OnScroll", EventArgs.Empty);
            double dblGain = 0;
            Playout.GetAudioGain(0, ref dblGain);
            // Gain slider position 5 is applied as a gain of 5 on channel 0.
            Assert.Equal(5, dblGain);
            AddClips("clip1.mpg");
            Click("btPlay");
            // The level meter label is expected to reach a width of 150 once a clip plays.
            Assert.True(Ui.Until(() => C<Label>("labelLevelLeft").Width == 150));
        }

        [Fact]
        public void CharGen_TemplatesOverlaysBrowseAndDemoMode()
        {
            // The s_arrKeys[0] templates folder lists only Broadcast, plus "<Browse>".
            Assert.Equal(new[] { "Broadcast.ml-cgc", "<Browse>" }, Ui.Texts(C<ComboBox>("comboBoxCGDemoFile").Items));
            Click("buttonCGLoad");
            MLCHARGENLib.CoMLCharGenClass cg = F<MLCHARGENLib.CoMLCharGenClass>("m_objMLCharGen");
            Assert.True(C<CheckBox>("checkBoxCGNews").Enabled);
            // Loading Broadcast shows the logo at once; the click below toggles it off.
            Assert.True(cg.IsShown("logo"));
            UserClick("checkBoxCGLogo");
            Assert.True(Ui.Until(() => !cg.IsShown("logo")));
            C<TextBox>("textBoxTitle").Text = "Hello";
            UserClick("checkBoxCGTitle");
            Assert.Equal("Hello", cg.ItemProp("title", "title::text"));
            UserClick("checkBoxCGNews");
            string sNews = Path.Combine(MLCHARGENLib.CoMLCharGenClass.TemplatesFolder, "news.txt");
            Ui.AnswerFile(sNews);
            Click("buttonCGBrowseNews");
            Assert.Equal(sNews, cg.ItemProp("news", "news::content"));
            Click("buttonCGShowBanner");
            Assert.True(cg.IsShown("banner"));

            CheckBox demo = C<CheckBox>("checkBoxCGDemo");
            demo.Focus();
            demo.Checked = true;
            // Demo mode is written straight to the registry; Dispose resets it.
            Assert.Equal(1, Registry.GetValue(MLCHARGENLib.CoMLCharGenClass.s_arrKeys[0], "DemoMode", 0));
            Assert.False(C<Button>("buttonCGConfig").Enabled);
            // The result of this wait is not checked; the assert on the next line is what fails if
            // no message comes.
            Ui.Until(() => Ui.Messages.Count > 0);
            Assert.Equal("You need restart sample for changes to have effects", Ui.LastMessage);
        }

        [Fact]
        public void StressTests_StartShowProgressAndStop()
        {
            AddClips("clip1.mpg", "clip2.avi");
            Button test1 = C<Button>("buttonTest");
            test1.PerformClick();
            Assert.True(Ui.Until(() => C<Label>("labelTest").Text.StartsWith("TEST 1 - ") && test1.Text == "Stop Test 1"));
            test1.PerformClick();
            Assert.True(Ui.Until(() => test1.Text == "Stress Test 1"));

            Button test2 = C<Button>("buttonTest2");
            test2.PerformClick();
            Assert.True(Ui.Until(() => test2.Text == "Stop Test 2" && C<Label>("labelTest2").Visible));
            // While stress test 2 runs, the list is expected to hold only clip1.
            Assert.Equal(new[] { "clip1.mpg" }, Ui.Texts(Rows));
            test2.PerformClick();
            Assert.True(Ui.Until(() => test2.Text == "Stress Test 2"));
        }

        [Fact]
        public void CaptureFrame_NoFrameFromPlayout_NothingSaved()
        {
            AddClips("clip1.mpg");
            Click("btPlay");
            Click("buttonCaptureFrame");
            // The frame capture is given 200 ms; then the test expects no message and the playout
            // still running.
            Ui.Pump(200);
            Assert.Empty(Ui.Messages);
            Assert.Equal(eMGState.eMGState_Running, State());
        }

        [Fact]
        public void Add_MissingFileOrSink_RefusedWithMessage()
        {
            Drop("/nonexistent/missing.mpg");
            Assert.True(Ui.Until(() => Ui.Messages.Count > 0));
            // Same drop as in the no-check test, but with checking on the missing file is refused
            // with a message.
            Assert.StartsWith("It seems we cannot find a way to play back '/nonexistent/missing.mpg'", Ui.LastMessage);
            C<ComboBox>("comboBoxMGSink").Text = "mlbridge://Nobody";
            Click("buttonAddSink");
            Assert.True(Ui.Until(() => Ui.Messages.Count > 1));
            // A sink name with no playout behind it is refused, and neither attempt adds a row.
            Assert.StartsWith("Error add 'mlbridge://Nobody' MG Sink", Ui.LastMessage);
            Assert.Empty(Rows);
        }

        [Fact]
        public void SetInOut_EmptyInBox_ReadsAsZero()
        {
            AddClips("clip1.mpg");
            Select(0);
            C<TextBox>("textBoxIn").Text = "";
            C<TextBox>("textBoxOut").Text = "00:00:01:00";
            Click("btSetInOut");
            // An empty In box is read as zero and written back as 00:00:00:00.
            Assert.Equal("00:00:00:00", C<TextBox>("textBoxIn").Text);
            Assert.Equal(new[] { "00:00:00:00", "00:00:01:00" }, Cells(0, 1, 2));
        }
    }
}

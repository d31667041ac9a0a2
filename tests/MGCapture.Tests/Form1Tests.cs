/*
 * Drives the MG Capture window end to end through its real Form1. Each test builds a fresh form
 * over its own live-object folder, uses the controls by name as a user would, and checks both the
 * controls and the preview and capture objects held in the form's m_objMGPreview and
 * m_objMGCapture fields. The constructor sets MG_STUB_OBJECTS before anything lists objects,
 * because StubObjects.Folder rereads that variable on every access, and Dispose clears it again.
 * Most tests begin with Connect, which depends on the 'Studio' row being in the list.
 */
using System;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using TestKit;
using Xunit;

namespace MGCapture.Tests
{
    // 002 MG Capture, driven through its real Form1 as Program.Main starts it. Each test has its own
    // folder of live objects, holding a playout Init-ed here ("Studio", local) and one of another process.
    public class Form1Tests : IDisposable
    {
        /// <summary>
        /// The constructor Inits this playout as 'Studio', and the connect tests expect the form's
        /// preview and capture to take this same instance as their source.
        /// </summary>
        readonly MGPLAYOUTLib.CoMGPlayoutClass m_objPlayout = new MGPLAYOUTLib.CoMGPlayoutClass();
        readonly MGCapture.Form1 m_form;
        /// <summary>
        /// Unique for each test instance, so object files, configs and recordings from different
        /// tests do not collide.
        /// </summary>
        readonly string m_sDir = Path.Combine(Path.GetTempPath(), "mgcapture-" + Guid.NewGuid().ToString("N"));

        public Form1Tests()
        {
            Ui.DefaultHardware();
            Directory.CreateDirectory(Path.Combine(m_sDir, "objects"));
            // StubObjects.Folder reads this variable each time it is used, so it must be set
            // before the playout is Init-ed and before the form lists objects at load.
            Environment.SetEnvironmentVariable("MG_STUB_OBJECTS", Path.Combine(m_sDir, "objects"));
            m_objPlayout.Init(null, "Studio");
            // An object of another running program (process 1) that is not running.
            File.WriteAllLines(Path.Combine(m_sDir, "objects", "1-remote.obj"), new[] { "Remote", "video", "MGPlayout", "0" });
            // The form is shown last, so its list at load already holds 'Studio' and the
            // hand-written file. That file's name starts with process id 1 before the '-', which
            // StubObjects.List parses. Its four lines are the name, media type, category and
            // running flag.
            m_form = Ui.Show(new MGCapture.Form1());
        }

        public void Dispose()
        {
            m_form.Close();
            m_form.Dispose();
            m_objPlayout.Close();
            // With the variable unset, Folder falls back to mg-stub-objects under the temp folder
            // for whatever runs next.
            Environment.SetEnvironmentVariable("MG_STUB_OBJECTS", null);
        }

        T Control<T>(string sName) where T : Control { return Ui.Find<T>(m_form, sName); }
        MGCORELib.CoMGPreviewClass Preview { get { return Ui.Field<MGCORELib.CoMGPreviewClass>(m_form, "m_objMGPreview"); } }
        MGCAPTURELib.CoMGCaptureClass Capture { get { return Ui.Field<MGCAPTURELib.CoMGCaptureClass>(m_form, "m_objMGCapture"); } }

        static void Raise(Control control, string sMethod, EventArgs e)
        {
            // Calls a protected On... method by reflection for events that have no public trigger:
            // setting TrackBar.Value does not raise Scroll, and a Panel has no PerformClick. A
            // misspelled name makes GetMethod return null, and the Invoke then throws.
            control.GetType().GetMethod(sMethod, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(control, new object[] { e });
        }

        string[] Row(string sName)
        {
            // SubItems[0] is the item's own text, so a match comes back as the name followed by
            // the next three columns. The result is null when no row has that name.
            foreach (ListViewItem item in Control<ListView>("listSinks").Items)
                if (item.Text == sName)
                    return new[] { item.SubItems[0].Text, item.SubItems[1].Text, item.SubItems[2].Text, item.SubItems[3].Text };
            return null;
        }

        void Connect()
        {
            // Deselects every row except 'Studio', so Connect acts on exactly that object whatever
            // was selected before.
            foreach (ListViewItem item in Control<ListView>("listSinks").Items)
                item.Selected = item.Text == "Studio";
            Control<Button>("buttonConnect").PerformClick();
        }

        void Pick(string sCombo, string sItem)
        {
            ComboBox combo = Control<ComboBox>(sCombo);
            combo.Focus();
            // Focus is awaited for up to 2000 before the index changes. If the text is not in the
            // list, FindStringExact returns -1 and the selection is cleared instead.
            Ui.Until(() => combo.Focused, 2000);
            combo.SelectedIndex = combo.FindStringExact(sItem);
        }

        MGCAPTURELib.eMGState CaptureState()
        {
            MGCAPTURELib.MGO_INFO info;
            // GetInfo fills an MGO_INFO through an out parameter. Only its state is used: Empty
            // after disconnect, Stopped once connected or stopped, and Running or Paused while
            // recording.
            Capture.GetInfo(out info);
            return info.eState;
        }

        [Fact]
        public void ObjectList_ShowsRunningObjectsAtLoadAndRefresh()
        {
            // Columns are name, media type, place and state. The playout Init-ed here is Local and
            // Running. The process-1 file shows as Remote, with an empty state because its flag
            // line is '0'.
            Assert.Equal(new[] { "Studio", "video+audio", "Local", "Running" }, Row("Studio"));
            Assert.Equal(new[] { "Remote", "video", "Remote", "" }, Row("Remote"));
            Assert.Equal(2, Control<ListView>("listSinks").Items.Count);

            // An object published after load appears only once Refresh lists the folder again. It
            // disappears after its Close and a second Refresh.
            MGPLAYOUTLib.CoMGPlayoutClass second = new MGPLAYOUTLib.CoMGPlayoutClass();
            second.Init(null, "Second");
            Control<Button>("buttonRefresh").PerformClick();
            Assert.Equal(new[] { "Second", "video+audio", "Local", "Running" }, Row("Second"));
            second.Close();
            Control<Button>("buttonRefresh").PerformClick();
            Assert.Null(Row("Second"));
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void OutputDevices_ListThePreviewOutputs()
        {
            ComboBox video = Control<ComboBox>("comboVidDevice");
            ComboBox audio = Control<ComboBox>("comboAudDevice");
            Assert.Equal(new[] { "Primary Monitor", "Secondary Monitor" }, Ui.Texts(video.Items));
            Assert.Equal(new[] { "Speakers (Audio Output)" }, Ui.Texts(audio.Items));
            Assert.Equal(0, video.SelectedIndex);
            Assert.Equal(0, audio.SelectedIndex);
        }

        [Fact]
        public void Connect_StartsPreviewAndInitsCapture_DisconnectClosesBoth()
        {
            // Index 1 is 'Secondary Monitor'; the preview must take the device chosen before
            // connecting.
            Control<ComboBox>("comboVidDevice").SelectedIndex = 1;
            Connect();
            Assert.True(Preview.IsStarted);
            Assert.Same(m_objPlayout, Preview.Source);
            Assert.Equal("Secondary Monitor", Preview.VideoDevice);
            Assert.Equal(Control<Panel>("panelPreview").Handle.ToInt32(), Preview.Window);
            Assert.Equal(MGCAPTURELib.eMGState.MGS_Stopped, CaptureState());
            Assert.Same(m_objPlayout, Capture.Source);
            // Connecting also fills the capture controls: the default format offers these two
            // video codecs and a video bitrate of 6000000.
            Assert.Equal(new[] { "MPEG-2 Video", "MPEG-1 Video" }, Ui.Texts(Control<ComboBox>("comboBoxCapVideo").Items));
            Assert.Equal("6000000", Control<TextBox>("textBoxVBitrate").Text);
            Assert.Empty(Ui.Messages);

            Button disconnect = Control<Button>("buttonDisconnect");
            Assert.True(disconnect.Enabled);
            disconnect.PerformClick();
            Assert.False(Preview.IsStarted);
            Assert.Equal(MGCAPTURELib.eMGState.MGS_Empty, CaptureState());
            Assert.False(disconnect.Enabled);
        }

        [Fact]
        public void PreviewControls_LiveAspectVideoAudioVolumeFullScreen()
        {
            Connect();
            Control<CheckBox>("checkBoxLive").Checked = true;
            Assert.True(Preview.IsStarted);
            Assert.Equal(-1, Preview.StartFlags);

            Control<CheckBox>("checkKeepAspect").Checked = true;
            Assert.True(Preview.KeepsAspect);
            Control<CheckBox>("checkBoxVideo").Checked = false;
            Assert.False(Preview.VideoEnabled);
            Control<CheckBox>("checkBoxAudio").Checked = false;
            Assert.False(Preview.AudioEnabled);

            TrackBar volume = Control<TrackBar>("trackBarAudio");
            volume.Value = 40;
            // OnScroll makes the form read the new value, as a drag would. The label shows 40%,
            // yet both channels expect 0.7 rather than 40/100 = 0.4.
            Raise(volume, "OnScroll", EventArgs.Empty);
            Assert.Equal("40%", Control<Label>("labelAudioVolume").Text);
            Assert.Equal(0.7, Preview.Volume(0), 6);
            Assert.Equal(0.7, Preview.Volume(1), 6);

            int nFull;
            Control<Button>("buttonFullScreen").PerformClick();
            // IsFullScreen reports 1 through the out int while output 0 is full screen. A left
            // mouse down on the preview panel is expected to leave full screen.
            Preview.IsFullScreen(0, out nFull);
            Assert.Equal(1, nFull);
            Raise(Control<Panel>("panelPreview"), "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0));
            Preview.IsFullScreen(0, out nFull);
            Assert.Equal(0, nFull);
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void FormatAndCodecs_ShowTheirPropertiesAndSetAppliesThem()
        {
            Connect();
            Assert.Equal(new[] { "MPEG-2 Program Stream", "AVI", "MP4" }, Ui.Texts(Control<ComboBox>("comboBoxCapFormat").Items));
            Pick("comboBoxCapVideo", "MPEG-1 Video");
            string sCodec;
            Capture.VideoCodecGet(out sCodec);
            Assert.Equal("MPEG-1 Video", sCodec);
            // Choosing a codec shows its property string. Set parses an edited string back, so the
            // bitrate box follows its bitrate= entry.
            Assert.Equal("bitrate=1150000 gop=15", Control<TextBox>("textBoxVProps").Text);

            Control<TextBox>("textBoxVProps").Text = "bitrate=2000000 gop=12";
            Control<Button>("buttonVSet").PerformClick();
            Assert.Equal("2000000", Control<TextBox>("textBoxVBitrate").Text);

            Pick("comboBoxCapFormat", "AVI");
            string sFormat;
            Capture.FileFormatGet(out sFormat);
            Assert.Equal("AVI", sFormat);
            // AVI replaces the video codec list and both property strings with its own, and it
            // disables the video bitrate box.
            Assert.Equal(new[] { "Motion JPEG", "Uncompressed" }, Ui.Texts(Control<ComboBox>("comboBoxCapVideo").Items));
            Assert.Equal("interleave=1", Control<TextBox>("textBoxProps").Text);
            Assert.Equal("quality=90", Control<TextBox>("textBoxVProps").Text);
            Assert.False(Control<TextBox>("textBoxVBitrate").Enabled);
        }

        [Fact]
        public void Config_SavedAndLoadedBack()
        {
            Connect();
            Pick("comboBoxCapFormat", "MP4");
            Control<TextBox>("textBoxAProps").Text = "bitrate=128000";
            Control<Button>("buttonASet").PerformClick();
            string sConfig = Path.Combine(m_sDir, "my.mgc-cfg");
            Ui.AnswerFile(sConfig);
            Control<Button>("buttonSave").PerformClick();
            Assert.True(File.Exists(sConfig));
            // A file that can't be written is reported.
            Ui.AnswerFile(Path.Combine(m_sDir, new string('x', 300) + ".mgc-cfg"));
            // A 300-character file name cannot be written, so the failure must appear as a
            // message. The messages are cleared so that the final check covers only the load.
            Control<Button>("buttonSave").PerformClick();
            Assert.StartsWith("Error save MG Capture config", Ui.LastMessage);
            Ui.Messages.Clear();

            // AVI is chosen first, so restoring MP4, its H.264 codec and the 128000 audio bitrate
            // from the file is visible.
            Pick("comboBoxCapFormat", "AVI");
            Ui.AnswerFile(sConfig);
            Control<Button>("buttonLoad").PerformClick();
            Assert.Equal("MP4", Control<ComboBox>("comboBoxCapFormat").Text);
            Assert.Equal("H.264", Control<ComboBox>("comboBoxCapVideo").Text);
            Assert.Equal("128000", Control<TextBox>("textBoxABitrate").Text);
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void Record_WritesFileShowsTime_PauseSwitchStop()
        {
            Connect();
            Pick("comboBoxCapVideo", "MPEG-1 Video");
            string sFile = Path.Combine(m_sDir, "take.mpg");
            Ui.AnswerFile(sFile);
            Control<Button>("buttonStart").PerformClick();
            Assert.Contains("video=MPEG-1 Video bitrate=1150000 gop=15", File.ReadAllText(sFile));
            Assert.Equal(MGCAPTURELib.eMGState.MGS_Running, CaptureState());
            Label status = Control<Label>("labelCapture");
            Assert.True(status.Visible);
            // Polls until one full second of recording shows. The status begins with the file
            // format's name, not the video codec's.
            Assert.True(Ui.Until(() => status.Text.StartsWith("MPEG-2 Program Stream: 00:00:01:")), status.Text);
            Assert.Equal("V: 3/16/5\r\nA: 7/32/9\r\n", Control<Label>("labelOutBuffers").Text);

            Button pause = Control<Button>("buttonPause");
            // One button serves both pause and resume; its text names the next action.
            pause.PerformClick();
            Assert.Equal("Continue", pause.Text);
            Assert.Equal(MGCAPTURELib.eMGState.MGS_Paused, CaptureState());
            pause.PerformClick();
            Assert.Equal("Pause", pause.Text);

            // Switch finishes the current file with a duration line and continues into
            // take_001.mpg beside it. Stop later finishes that second file.
            Control<Button>("buttonSwitch").PerformClick();
            Assert.True(File.Exists(Path.Combine(m_sDir, "take_001.mpg")));
            Assert.Contains("duration=00:00:0", File.ReadAllText(sFile));

            Control<Button>("buttonStop").PerformClick();
            Assert.False(status.Visible);
            Assert.True(Control<Button>("buttonStart").Enabled);
            Assert.Equal(MGCAPTURELib.eMGState.MGS_Stopped, CaptureState());
            Assert.Contains("duration=", File.ReadAllText(Path.Combine(m_sDir, "take_001.mpg")));
            Assert.Empty(Ui.Messages);

            // Closing the window while recording finishes the file.
            string sLast = Path.Combine(m_sDir, "last.mpg");
            Ui.AnswerFile(sLast);
            Control<Button>("buttonStart").PerformClick();
            // Closing the form while recording must still finish the file.
            m_form.Close();
            Assert.Contains("duration=", File.ReadAllText(sLast));
        }

        [Fact]
        public void Connect_NothingSelected_StaysDisabled()
        {
            Button connect = Control<Button>("buttonConnect");
            Assert.False(connect.Enabled);
            Control<ListView>("listSinks").Items[0].Selected = true;
            Assert.True(connect.Enabled);
            // Refresh rebuilds the list with no selection, which disables Connect again.
            Control<Button>("buttonRefresh").PerformClick();
            Assert.False(connect.Enabled);
        }

        [Fact]
        public void Start_Failing_OnlyHidesTheLabel()
        {
            Connect();
            // A bitrate that is not a number makes Start fail silently: no file is written, the
            // capture stays Stopped and Start stays enabled.
            Control<TextBox>("textBoxVBitrate").Text = "fast";
            string sFile = Path.Combine(m_sDir, "bad.mpg");
            Ui.AnswerFile(sFile);
            Control<Button>("buttonStart").PerformClick();
            Assert.False(Control<Label>("labelCapture").Visible);
            Assert.True(Control<Button>("buttonStart").Enabled);
            Assert.False(Control<Button>("buttonStop").Enabled);
            Assert.False(File.Exists(sFile));
            Assert.Equal(MGCAPTURELib.eMGState.MGS_Stopped, CaptureState());
            Assert.Empty(Ui.Messages);
        }
    }
}

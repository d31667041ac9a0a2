/*
 * Drives the simple player's Form1 through its controls and reads the playout, preview and output
 * sink back from the form's private fields. Each test gets a freshly shown form built with the
 * default hardware list. Two tests replace that list with their own, so Dispose resets it after
 * disposing the form. State() reads the playout's current state through GetInfo.
 */
using System;
using System.Windows.Forms;
using TestKit;
using Xunit;

namespace SimplePlayer.Tests
{
    // 011 Simple Player, driven through its real Form1 as Program.Main starts it.
    public class Form1Tests : IDisposable
    {
        readonly SimplePlayer_CSharp.Form1 m_form;

        public Form1Tests()
        {
            Ui.DefaultHardware();
            m_form = Ui.Show(new SimplePlayer_CSharp.Form1());
        }

        public void Dispose()
        {
            m_form.Dispose();
            // Resets the list that Output_FailingSink and Start_EmptyHardwareList replace, so the
            // next test starts from the default.
            Ui.DefaultHardware();
        }

        T Control<T>(string sName) where T : Control { return Ui.Find<T>(m_form, sName); }
        MGPLAYOUTLib.CoMGPlayoutClass Playout { get { return Ui.Field<MGPLAYOUTLib.CoMGPlayoutClass>(m_form, "m_objPlayout"); } }
        MGDECKLINKLib.CoDeckLinkSinkClass Sink { get { return Ui.Field<MGDECKLINKLib.CoDeckLinkSinkClass>(m_form, "m_objDLCapture"); } }

        MGPLAYOUTLib.eMGState State()
        {
            MGPLAYOUTLib.MGO_INFO info;
            Playout.GetInfo(out info);
            return info.eState;
        }

        [Fact]
        public void Start_SetsOutputFormatBackgroundPreviewAndOutputList()
        {
            MGPLAYOUTLib.MG_VID_PROPS vid;
            MGPLAYOUTLib.MG_AUD_PROPS aud;
            Playout.GetOutputProps(out vid, out aud);
            Assert.Equal(720, vid.nWidth);
            Assert.Equal(48000, aud.nSamplesPerSec);
            string sBack = null;
            Playout.GetBackground(ref sBack);
            Assert.Equal("bars", sBack);
            MGCORELib.CoMGPreviewClass preview = Ui.Field<MGCORELib.CoMGPreviewClass>(m_form, "m_objPreview");
            Assert.True(preview.IsStarted);
            Assert.Same(Playout, preview.Source);
            Assert.Equal(Control<Panel>("panelPreview").Handle.ToInt32(), preview.Window);
            ComboBox combo = Control<ComboBox>("comboOutput");
            // These three entries come from the default hardware list.
            Assert.Equal(new[] { "DeckLink Studio [SDI]", "DeckLink Studio [HDMI]", "DeckLink Duo (2) [SDI]" }, Ui.Texts(combo.Items));
            Assert.True(Control<CheckBox>("checkOutput").Enabled);
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void Play_AddsTypedFileAndRuns_PauseContinueStop()
        {
            Control<TextBox>("tbFilePath").Text = Ui.DataFile("clip1.mpg");
            Control<Button>("buttonPlay").PerformClick();
            Assert.Equal(MGPLAYOUTLib.eMGState.eMGState_Running, State());
            Assert.Empty(Ui.Messages);

            Button pause = Control<Button>("buttonPause");
            pause.PerformClick();
            Assert.Equal(MGPLAYOUTLib.eMGState.eMGState_IN_PAUSE, State());
            Assert.Equal("Continue", pause.Text);
            pause.PerformClick();
            Assert.Equal(MGPLAYOUTLib.eMGState.eMGState_Running, State());
            Assert.Equal("Pause", pause.Text);

            Control<Button>("buttonStop").PerformClick();
            Assert.Equal(MGPLAYOUTLib.eMGState.eMGState_Stopped, State());
        }

        [Fact]
        public void Play_MissingFile_ShowsErrorAndPlaysNothing()
        {
            Control<TextBox>("tbFilePath").Text = "/nonexistent/sample.mpg";
            Control<Button>("buttonPlay").PerformClick();
            // Until's result is ignored; if no message appears, LastMessage is null and the
            // StartsWith assertion fails.
            Ui.Until(() => Ui.Messages.Count > 0);
            Assert.StartsWith("Error start playing", Ui.LastMessage);
            Assert.NotEqual(MGPLAYOUTLib.eMGState.eMGState_Running, State());
        }

        [Fact]
        public void Output_CheckStartsSinkOnChosenLine_UncheckCloses()
        {
            ComboBox combo = Control<ComboBox>("comboOutput");
            CheckBox check = Control<CheckBox>("checkOutput");
            combo.SelectedIndex = 1;
            check.Checked = true;
            Assert.True(Sink.IsRunning);
            Assert.Equal("DeckLink Studio", Sink.DeviceName);
            Assert.Equal(1, Sink.Line);
            check.Checked = false;
            Assert.False(Sink.IsRunning);
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void Output_FailingSink_ShowsErrorAndUnchecks()
        {
            // The list is replaced after the form filled its output combo at start, so the sink
            // starts against a list that differs from the combo's.
            Ui.Hardware("decklink-out|Another Card|SDI");
            CheckBox check = Control<CheckBox>("checkOutput");
            check.Checked = true;
            Ui.Until(() => Ui.Messages.Count > 0);
            Assert.Equal("Error start output to external device.", Ui.LastMessage);
            Assert.False(check.Checked);
            Assert.False(Sink.IsRunning);
        }

        [Fact]
        public void Start_EmptyHardwareList_LeavesOutputDisabled()
        {
            // The empty list is set before a second form is built. The using block disposes that
            // form, while m_form is disposed in Dispose.
            Ui.Hardware();
            using (SimplePlayer_CSharp.Form1 form = Ui.Show(new SimplePlayer_CSharp.Form1()))
            {
                Assert.Equal(0, Ui.Find<ComboBox>(form, "comboOutput").Items.Count);
                Assert.False(Ui.Find<CheckBox>(form, "checkOutput").Enabled);
            }
        }
    }
}

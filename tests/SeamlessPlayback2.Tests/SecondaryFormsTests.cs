/*
 * Opens four secondary windows of the playout application's main form and checks what each writes
 * into the playout and character-generator objects. Each test instance clears the hardware list
 * override, sets MG_STUB_OBJECTS to a new temporary folder and writes DemoMode 0 to the registry,
 * then builds and shows a FormMain. Dispose undoes all of that in reverse. Clips reach the file
 * list through AddClip, which simulates a file drop. Modal dialogs are driven through Modal, whose
 * timer runs the test body inside the dialog's own message loop. Results are read back from the
 * form's private fields with Ui.Field.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using MGPLAYOUTLib;
using Microsoft.Win32;
using SeamlessPlayback2;
using TestKit;
using Xunit;

namespace SeamlessPlayback2.Tests
{
    // 001's secondary windows (trimmer, broadcast automation, second preview, CG config), each opened
    // from its real FormMain as Program.Main creates it.
    public class SecondaryFormsTests : IDisposable
    {
        readonly FormMain m_form;
        /// <summary>
        /// Captured at construction so Dispose can restore it after the broadcast test switches to
        /// en-US; otherwise that culture would stay on the thread for later tests.
        /// </summary>
        readonly CultureInfo m_culture = Thread.CurrentThread.CurrentCulture;

        public SecondaryFormsTests()
        {
            Ui.DefaultHardware();
            // The "N" format gives 32 hex digits without dashes, so each test instance points the
            // variable at a folder name no other test uses.
            Environment.SetEnvironmentVariable("MG_STUB_OBJECTS", Path.Combine(Path.GetTempPath(), "mgtest-obj-" + Guid.NewGuid().ToString("N")));
            // Written before FormMain is created, so the value is already in place when Show lets
            // the form's Load run.
            Registry.SetValue(MLCHARGENLib.CoMLCharGenClass.s_arrKeys[0], "DemoMode", 0);
            m_form = Ui.Show(new FormMain());
        }

        public void Dispose()
        {
            Thread.CurrentThread.CurrentCulture = m_culture;
            // OpenForms is copied with ToList because disposing a form removes it from that
            // collection during enumeration. The main form is skipped here so it can be closed and
            // then disposed last.
            foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
                if (form != m_form)
                    form.Dispose();
            m_form.Close();
            m_form.Dispose();
            // Cleared so the next test's constructor starts from its own fresh folder.
            Environment.SetEnvironmentVariable("MG_STUB_OBJECTS", null);
        }

        /// <summary>
        /// Ui.Find throws ArgumentException for an unknown name and casts the first match, so
        /// asking for the wrong control type fails with InvalidCastException.
        /// </summary>
        static T C<T>(Control parent, string sName) where T : Control { return Ui.Find<T>(parent, sName); }
        static void Click(Control parent, string sName) { C<Button>(parent, sName).PerformClick(); }
        CoMGPlayoutClass Playout { get { return Ui.Field<CoMGPlayoutClass>(m_form, "m_objPlayout"); } }
        ListView List { get { return C<ListView>(m_form, "listFiles"); } }

        /// <summary>
        /// Setting Value only raises ValueChanged. OnScroll is protected, so it is invoked through
        /// reflection to fire the Scroll handlers as a user's drag would.
        /// </summary>
        static void Scroll(TrackBar bar, int nValue)
        {
            bar.Value = nValue;
            typeof(TrackBar).GetMethod("OnScroll", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(bar, new object[] { EventArgs.Empty });
        }

        /// <summary>
        /// Copies the data file to a fresh temporary folder and hands it to the form's protected
        /// OnDragDrop as a FileDrop. It then clicks the refresh item so listFiles shows it, selects
        /// item 0 and pumps 50 ms for the selection handlers. This assumes the list was empty, so
        /// item 0 is this clip. The copied path is returned for comparison with titles and grid
        /// cells.
        /// </summary>
        string AddClip(string sName)
        {
            string sPath = Ui.DataFile(sName);
            DataObject data = new DataObject(DataFormats.FileDrop, new[] { sPath });
            typeof(Control).GetMethod("OnDragDrop", BindingFlags.Instance | BindingFlags.NonPublic)
                .Invoke(m_form, new object[] { new DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy) });
            Ui.Field<ToolStripMenuItem>(m_form, "refereshListToolStripMenuItem").PerformClick();
            List.Items[0].Selected = true;
            Ui.Pump(50);
            return sPath;
        }

        /// <summary>Runs fnInside once the modal dialog that fnOpen shows is up; its failures fail the test.</summary>
        static void Modal(Form dlg, Action fnOpen, Action fnInside)
        {
            Exception error = null;
            System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer();
            timer.Interval = 50;
            // ShowDialog inside fnOpen pumps messages on this thread, so the tick fires while the
            // dialog is modal. Ticks return until the dialog is visible, then the timer stops so
            // fnInside runs exactly once. fnInside must end by closing the dialog (Apply or
            // Cancel), or fnOpen never returns.
            timer.Tick += delegate
            {
                if (!dlg.Visible)
                    return;
                timer.Stop();
                try { fnInside(); }
                catch (Exception ex) { error = ex; dlg.Close(); }
            };
            timer.Start();
            fnOpen();
            timer.Dispose();
            if (error != null)
                throw new Exception("In " + dlg.Name, error);
        }

        [Fact]
        public void Trimmer_PlaysSeeksMarksAdjusts_ApplySetsEntry_CancelLeavesIt()
        {
            string sPath = AddClip("clip2.avi");
            FormTrimmer dlg = Ui.Field<FormTrimmer>(m_form, "m_formTrimmer");
            ToolStripMenuItem menu = Ui.Field<ToolStripMenuItem>(m_form, "trimmerColorsDialogToolStripMenuItem");
            FilePreview preview = null;
            Modal(dlg, menu.PerformClick, delegate
            {
                preview = (FilePreview)dlg.m_pMGPlayer;
                Assert.Equal(sPath, dlg.Text);
                Click(dlg, "buttonPlayPause");
                Assert.Equal(eMGState.eMGState_Running, preview.State);
                Assert.True(Ui.Until(() => C<Label>(dlg, "labelLevelLeft").Width > 0));
                Click(dlg, "buttonPlayPause");
                Assert.Equal(eMGState.eMGState_Stopped, preview.State);
                // The position text is hours:minutes:seconds:frames, so 00:00:01:00 is one second
                // in.
                C<TextBox>(dlg, "textBoxPos").Text = "00:00:01:00";
                Click(dlg, "buttonGoPos");
                Click(dlg, "buttonMarkIn");
                C<TextBox>(dlg, "textBoxPos").Text = "00:00:02:00";
                Click(dlg, "buttonGoPos");
                Click(dlg, "buttonMarkOut");
                // Duration is out minus in: 2 s − 1 s gives 00:00:01:00.
                Assert.Equal(new[] { "00:00:01:00", "00:00:02:00", "00:00:01:00" },
                    new[] { C<TextBox>(dlg, "textBoxIn").Text, C<TextBox>(dlg, "textBoxOut").Text, C<TextBox>(dlg, "textBoxDuration").Text });
                Click(dlg, "buttonGoIn");
                long lPos = 0;
                preview.GetCurrentPosition(ref lPos);
                // Positions are in 100-nanosecond units, so the one-second in point reads
                // 10,000,000.
                Assert.Equal(10000000, lPos);
                C<CheckBox>(dlg, "checkBoxLoop").Checked = true;
                Click(dlg, "buttonPlayInOut");
                Assert.Equal(new[] { 1.0, 2.0 }, new[] { preview.In, preview.Out });
                // 1300 ms is longer than the one-second in–out span, so playback has passed the
                // out point; still Running means it looped.
                Ui.Pump(1300);
                Assert.Equal(eMGState.eMGState_Running, preview.State);   // looped at the out point

                Scroll(C<TrackBar>(dlg, "trackBarLeft"), -6);
                C<CheckBox>(dlg, "checkBoxBC").Checked = true;
                Scroll(C<TrackBar>(dlg, "trackBarBright"), 20);
                C<CheckBox>(dlg, "checkBoxColor").Checked = true;
                Scroll(C<TrackBar>(dlg, "trackBarYGain"), 150);
                // After the reset Y gain is back at 100, which the entry stores as 1.0. Brightness
                // 20, set before the reset, is still stored as 0.2.
                Click(dlg, "buttonResetColors");
                Assert.Equal(100, C<TrackBar>(dlg, "trackBarYGain").Value);
                C<NumericUpDown>(dlg, "numericL").Value = 4;
                C<CheckBox>(dlg, "checkBoxCrop").Checked = true;
                C<NumericUpDown>(dlg, "numericBT").Value = 2;
                C<CheckBox>(dlg, "checkBoxBorders").Checked = true;
                // A file never trimmed keeps its aspect on Auto while interlace and ratio are overridden.
                Assert.Equal(eMGKeepAspect.eMGKeepAspectAuto, C<ComboBox>(dlg, "comboBoxMaintainAR").SelectedItem);
                C<ComboBox>(dlg, "comboBoxInterlace").SelectedItem = eMGInterlace.eMGInterlaceOdd;
                // Index 2 is the ratio the entry later reports as 16:9.
                C<ComboBox>(dlg, "comboBoxAR").SelectedIndex = 2;
                Click(dlg, "buttonApply");
            });
            // Apply closes the dialog's own preview player.
            Assert.True(preview.IsClosed);
            CPlaylistEntry entry = Ui.Field<List<CPlaylistEntry>>(Playout, "m_arrList")[0];
            Assert.Equal(new[] { 1.0, 2.0 }, new[] { entry.m_dblIn, entry.m_dblOut });
            CFileSettings s = entry.m_settings;
            Assert.Equal(new[] { -6.0, 0.2, 1.0, 1 }, new[] { s.m_arrGain[0], s.m_bc.dblBrightness, s.m_color.dblYGain, s.m_bLoop });
            Assert.Equal(new[] { 4, 2 }, new[] { s.m_rcCrop.left, s.m_rcBorders.top });
            Assert.Equal(eMGInterlace.eMGInterlaceOdd, entry.VidPropsCur.eInterlace);
            Assert.Equal(new[] { 16, 9 }, new[] { entry.VidPropsCur.nAspectX, entry.VidPropsCur.nAspectY });
            Assert.Equal(eMGKeepAspect.eMGKeepAspectAuto, entry.VidPropsCur.eKeepAspect);

            // The dialog reopens filled from the stored entry; these edits are then discarded by
            // Cancel.
            Modal(dlg, menu.PerformClick, delegate
            {
                Assert.Equal("00:00:01:00", C<TextBox>(dlg, "textBoxIn").Text);
                Assert.Equal(20, C<TrackBar>(dlg, "trackBarBright").Value);
                C<TextBox>(dlg, "textBoxIn").Text = "00:00:00:00";
                Scroll(C<TrackBar>(dlg, "trackBarBright"), -50);
                Scroll(C<TrackBar>(dlg, "trackBarYGain"), 150);
                foreach (string sBox in new[] { "checkBoxBC", "checkBoxColor", "checkBoxCrop", "checkBoxBorders" })
                    C<CheckBox>(dlg, sBox).Checked = false;
                C<NumericUpDown>(dlg, "numericBT").Value = 0;
                Click(dlg, "buttonCancel");
            });
            // Cancel leaves the stored in point and brightness as Apply set them.
            Assert.Equal(1.0, entry.m_dblIn);
            Assert.Equal(0.2, entry.m_settings.m_bc.dblBrightness);

            // Controls filled from the stored settings store nothing back while they are filled.
            Modal(dlg, menu.PerformClick, delegate
            {
                Assert.Equal(4, C<NumericUpDown>(dlg, "numericL").Value);
                // Nothing is edited before Apply, so every stored value must come back unchanged.
                Click(dlg, "buttonApply");
            });
            s = entry.m_settings;
            Assert.Equal(new[] { 0.2, 1.0 }, new[] { s.m_bc.dblBrightness, s.m_color.dblYGain });
            Assert.Equal(new[] { 4, 2 }, new[] { s.m_rcCrop.left, s.m_rcBorders.top });
            // No message box was recorded anywhere in the test.
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void BroadcastAutomation_BreaksScheduleAndCGProps_UpdateWritesAndReadsBack()
        {
            string sPath = AddClip("clip1.mpg");
            // button1 shows the broadcast automation window without blocking, so it is driven
            // directly rather than through Modal.
            Click(m_form, "button1");
            FormBA ba = Ui.Field<FormBA>(m_form, "m_formBA");
            Assert.True(ba.Visible);
            DataGridView grid = C<DataGridView>(ba, "dataGridBreacs");
            Button update = C<Button>(ba, "buttonSetBreacksSch");
            // Deselecting and reselecting forces a selection change, which puts the window in
            // per-file breaks mode.
            List.Items[0].Selected = false;
            List.Items[0].Selected = true;
            Ui.Pump(50);
            Assert.Equal("Update breaks", update.Text);
            // The cells are time, interval, type and a file index. The window fills the last cell
            // with that file's path when it reads back, as the next assertion shows.
            grid.Rows.Add(1.5, 0, "break", "0", "");
            update.PerformClick();
            int nCount = 0;
            Playout.BreaksGetCount(0, ref nCount);
            Assert.Equal(1, nCount);
            Assert.Equal(new object[] { 1.5, "break", sPath }, new[] { grid.Rows[0].Cells[0].Value, grid.Rows[0].Cells[2].Value, grid.Rows[0].Cells[4].Value });
            // Empty interval and param cells are read as empty, and a break to a file past the
            // list is still listed; the rows around them stay stored.
            grid.Rows.Add(0.5, null, "break");
            grid.Rows.Add(3.0, 0, "break", "9");
            update.PerformClick();
            Playout.BreaksGetCount(0, ref nCount);
            // The stored breaks are 1.5, 0.5 and 3.0; the third grid row still reads 3.0 after the
            // read-back.
            Assert.Equal(3, nCount);
            Assert.Equal(3.0, grid.Rows[2].Cells[0].Value);

            // With nothing selected the grid is the schedule; its times are day.month.year whatever the culture.
            Thread.CurrentThread.CurrentCulture = new CultureInfo("en-US");
            List.Items[0].Selected = false;
            Ui.Pump(50);
            Assert.Equal("Update schedule", update.Text);
            // The cells are time, repeat 1, interval 10, type and parameter.
            grid.Rows.Add("5.3.2030 9:7:0", 1, 10, "play", "0");
            update.PerformClick();
            MG_DATETIME time = new MG_DATETIME();
            int nRepeat = 0;
            double dblInterval = 0;
            string sType = null, sParam = null;
            Playout.ScheduleGet(0, ref time, ref nRepeat, ref dblInterval, ref sType, ref sParam);
            Assert.Equal(new[] { 5, 3, 2030, 9, 7, 1 }, new[] { time.nDay, time.nMonth, time.nYear, time.nHour, time.nMinute, nRepeat });
            Assert.Equal("5.3.2030 9:7:0", grid.Rows[0].Cells[0].Value);
            // A row with empty repeat and interval cells is still stored, which brings the count
            // to 2.
            grid.Rows.Add("6.3.2030 9:7:0", null, null, "play");
            update.PerformClick();
            Playout.ScheduleGetCount(ref nCount);
            Assert.Equal(2, nCount);

            List.Items[0].Selected = true;
            Ui.Pump(50);
            DataGridView cg = C<DataGridView>(ba, "dataGridCGProps");
            cg.Rows.Add("title", "Hello", "5");
            Click(ba, "buttonSetCGProps");
            string sValue = null, sTimeIn = null;
            Playout.GetFileProps(0, "title", ref sValue);
            // The time-in column is stored as its own property, the name with "::cg-time-in"
            // appended.
            Playout.GetFileProps(0, "title::cg-time-in", ref sTimeIn);
            Assert.Equal(new[] { "Hello", "5" }, new[] { sValue, sTimeIn });
            Assert.Equal(new object[] { "title", "Hello", "5" }, new[] { cg.Rows[0].Cells[0].Value, cg.Rows[0].Cells[1].Value, cg.Rows[0].Cells[2].Value });

            // Close only hides the window; the form stays undisposed in m_formBA for reuse.
            ba.Close();
            Assert.False(ba.Visible);
            Assert.False(ba.IsDisposed);
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void SecondPreview_ListsDevicesStartsOnPlayoutAndTakesItsOptions()
        {
            ComboBox res = C<ComboBox>(m_form, "comboRes");
            // The chosen output format is what the preview window later reports as 1280×720 at
            // 29.97.
            res.SelectedIndex = res.FindStringExact("1280x720 HD720 29.97p");
            AddClip("clip1.mpg");
            // Plays for about 300 ms and pauses, so the playout position stays fixed for the
            // position label check.
            Click(m_form, "btPlay");
            Ui.Pump(300);
            Click(m_form, "btPause");
            Click(m_form, "buttonSecondPreview");
            Ui.Pump(100);
            // Single also asserts that exactly one preview window was opened.
            FormPreview dlg = Application.OpenForms.OfType<FormPreview>().Single();
            MGCORELib.CoMGPreviewClass preview = Ui.Field<MGCORELib.CoMGPreviewClass>(dlg, "m_objMGPreview");
            Assert.Equal(new[] { "Primary Monitor", "Secondary Monitor" }, Ui.Texts(C<ComboBox>(dlg, "comboVidDevice").Items));
            Assert.Equal(new[] { "Speakers (Audio Output)" }, Ui.Texts(C<ComboBox>(dlg, "comboAudDevice").Items));
            Assert.True(preview.IsStarted);
            Assert.Same(Playout, preview.Source);
            Assert.Equal(C<Panel>(dlg, "panelPreview").Handle.ToInt32(), preview.Window);
            MGCORELib.MG_VID_PROPS vid = Ui.Field<MGCORELib.MG_VID_PROPS>(dlg, "m_vidProps");
            Assert.Equal(new[] { 1280.0, 720.0, 29.97 }, new[] { vid.nWidth, vid.nHeight, vid.dblRate });

            C<CheckBox>(dlg, "checkKeepAspect").Checked = !C<CheckBox>(dlg, "checkKeepAspect").Checked;
            Assert.Equal(C<CheckBox>(dlg, "checkKeepAspect").Checked, preview.KeepsAspect);
            C<CheckBox>(dlg, "checkBoxAudio").Checked = false;
            Assert.False(preview.AudioEnabled);
            TrackBar volume = C<TrackBar>(dlg, "trackBarAudio");
            // Half the track range shows "50%" in the label, while the preview's Volume(0) reads
            // 0.75, compared to two decimal places.
            Scroll(volume, volume.Maximum / 2);
            Assert.Equal(0.75, preview.Volume(0), 2);
            Assert.Equal("50%", C<Label>(dlg, "labelAudioVolume").Text);
            Click(dlg, "buttonFullScreen");
            int nFull;
            preview.IsFullScreen(0, out nFull);
            Assert.Equal(1, nFull);
            C<ComboBox>(dlg, "comboBoxDI").SelectedItem = MGCORELib.eMGPreviewDeinterlace.MGDI_Blend;
            Assert.Equal(MGCORELib.eMGPreviewDeinterlace.MGDI_Blend, preview.Deinterlace);
            C<NumericUpDown>(dlg, "numericT").Value = 8;
            C<CheckBox>(dlg, "checkBoxCrop").Checked = true;
            Assert.Equal(8, preview.Cropping.top);
            // The original position is the paused playout's, in its frames.
            long lPos;
            Playout.GetCurrentPosition(out lPos);
            // Dividing 100-ns units by 1e7 gives seconds, and multiplying by 29.97 and rounding
            // gives frames. For example, 3,000,000 units is 0.3 s, 8.99 frames and "09". The fixed
            // 00:00:00 prefix assumes the pause came within the first second.
            double dblPos = lPos / 1e7;
            string sPos = string.Format("Original Pos: 00:00:00:{0:00}", Math.Round(dblPos * 29.97));
            // Waits up to Until's default 5 s for both labels to update.
            Assert.True(Ui.Until(() => C<Label>(dlg, "labelVidQ").Text.StartsWith("  Rate: 25.00") && C<Label>(dlg, "labelPosOrg").Text == sPos));
            // Another 500 ms of pumping must leave the paused position label unchanged.
            Ui.Pump(500);
            Assert.Equal(sPos, C<Label>(dlg, "labelPosOrg").Text);
            Assert.Empty(Ui.Messages);
        }

        [Fact]
        public void CGConfig_ShowsLoadedCompositions()
        {
            // Compositions are loaded before the config window opens, so it has some to list.
            Click(m_form, "buttonCGLoad");
            Click(m_form, "buttonCGConfig");
            FormCG dlg = Ui.Field<FormCG>(m_form, "m_formCG");
            Assert.True(dlg.Visible);
            int nCount;
            Ui.Field<MLCHARGENLib.CoMLCharGenClass>(m_form, "m_objMLCharGen").CompositionsGetCount(out nCount);
            Assert.True(nCount > 0);
            // The list view holds one item per composition the character generator reports.
            Assert.Equal(nCount, C<ListView>(dlg, "listViewCompositions").Items.Count);
            Assert.Contains("title", Ui.Texts(C<ListView>(dlg, "listViewCompositions").Items));
        }
    }
}

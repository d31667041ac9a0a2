/*
 * Edits one playlist file's trim points and picture and audio settings while showing a live
 * preview of it. FormTrimmer_Load points m_pMGPlayout at file m_nFile, fills the interlace and
 * aspect combos from its initial properties, and creates a preview player inside panelPreview. It
 * then reads the frame rate and the In/Out points, and resets the player's range so the whole file
 * can be scrubbed. Times move between three forms: reference time (DS_ONESEC units per second),
 * seconds as double, and "HH:MM:SS:FF" text. The edited In/Out live only in the text boxes until
 * [>] or Apply writes them back through SetInOut. Two timers poll position and audio levels, and
 * m_bReading stops change handlers from writing back while controls are filled from the player.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace SeamlessPlayback2
{
    public partial class FormTrimmer : Form
    {
        /// <summary>
        /// Index of the file inside the playout, set by the caller before the form loads;
        /// SetTargetFile, GetFileName and CreateFilePreview all take it.
        /// </summary>
        public int m_nFile;
        /// <summary>
        /// Must be assigned by the caller before the form is shown, because FormTrimmer_Load calls
        /// into it straight away.
        /// </summary>
        public MGPLAYOUTLib.IMGPlayout m_pMGPlayout = null;
        /// <summary>
        /// Preview object created in FormTrimmer_Load. Each handler casts it with "as" to the
        /// interface it needs. If it is null, the first call throws inside that handler's try and
        /// the handler does nothing.
        /// </summary>
        public MGPLAYOUTLib.IMGObject m_pMGPlayer = null;
        /// <summary>
        /// Frames per second read from GetInfo. At 0, RT2String and String2RT fall back to 25 fps,
        /// and DBL2String falls back to a 0.04 s frame.
        /// </summary>
        public double m_dblRate;
        // Set while controls are filled from the player, so their change events store nothing.
        private bool m_bReading;
        /// <summary>
        /// Reference-time units per second, so one unit is 100 ns. Every position passed to or from
        /// IMediaSeeking, and every String2RT result, is in these units.
        /// </summary>
        private static long DS_ONESEC = 10000000;

        public FormTrimmer()
        {
            InitializeComponent();
        }
        /// <summary>
        /// Turns a checkbox state into the 0/1 integer flag that SetInOut and the video setters
        /// take.
        /// </summary>
        private int Bool2Int(bool _bValue)
        {
            if (_bValue == false)
                return 0;
            return 1;
        }

        /// <summary>
        /// The Max/Min overloads are plain comparisons; on a tie the first argument is returned.
        /// </summary>
        private double Max(double _dblFirst, double _dblSecond)
        {
            if (_dblFirst < _dblSecond)
                return _dblSecond;
            return _dblFirst;
        }

        private double Min(double _dblFirst, double _dblSecond)
        {
            if (_dblFirst > _dblSecond)
                return _dblSecond;
            return _dblFirst;
        }

        private int Max(int _dblFirst, int _dblSecond)
        {
            if (_dblFirst < _dblSecond)
                return _dblSecond;
            return _dblFirst;
        }

        private int Min(int _dblFirst, int _dblSecond)
        {
            if (_dblFirst > _dblSecond)
                return _dblSecond;
            return _dblFirst;
        }

        /// <summary>
        /// Works like the ?: operator. Both value arguments are evaluated before the call, so an
        /// expression such as 1.0/m_dblRate is computed even when it is not chosen.
        /// </summary>
        private bool CheckCondition(bool _bCheck, bool _bTrue, bool _bFalse)
        {
            if (_bCheck == true)
                return _bTrue;
            return _bFalse;
        }

        private long CheckCondition(bool _bCheck, long _bTrue, long _bFalse)
        {
            if (_bCheck == true)
                return _bTrue;
            return _bFalse;
        }

        private double CheckCondition(bool _bCheck, double _bTrue, double _bFalse)
        {
            if (_bCheck == true)
                return _bTrue;
            return _bFalse;
        }


        /// <summary>
        /// Formats reference time as HH:MM:SS:FF, truncating to whole frames. Example at 25 fps:
        /// 37,200,000 gives 3 whole seconds, and the remainder 7,200,000 × 25 / 10,000,000 = 18
        /// frames, so the result is "00:00:03:18". Negative input returns "-1". Hours are not
        /// wrapped.
        /// </summary>
        private string RT2String(long lValue)
        {
            if (lValue < 0)
                return "-1";
            long lTotal = lValue / DS_ONESEC;

            long lHours = lTotal / 3600;
            long lMinutes = (lTotal % 3600) / 60;
            long lSeconds = (lTotal % 60);
            double dblFPS = m_dblRate;
            if (dblFPS == 0.0)
                dblFPS = 25.0;
            // The frame count comes only from the part below one second, so it stays below the
            // frame rate.
            long lFrames = (long)((lValue % DS_ONESEC) * dblFPS / DS_ONESEC);
            return lHours.ToString("00") + ":" + lMinutes.ToString("00") + ":" + lSeconds.ToString("00") + ":" + lFrames.ToString("00");
        }

        /// <summary>
        /// Formats a time in seconds as HH:MM:SS:FF, rounding to the nearest frame rather than
        /// truncating as RT2String does. Example at 25 fps: 12.99 s leaves 0.99 / 0.04 = 24.75,
        /// which rounds to 25. That reaches the 25 frames in a second, so the result is
        /// "00:00:13:00".
        /// </summary>
        private string DBL2String(double dblValue)
        {
            if (dblValue < 0.0)
                return "-1";
            long lTotal = (long)dblValue;
            // Duration of one frame in seconds. When m_dblRate is not positive it is 0.04 s, the
            // 25 fps value; the division by m_dblRate still runs first because of CheckCondition.
            double dblFrmTime = CheckCondition(m_dblRate > 0.0, 1.0/m_dblRate, 0.04);
            long lFrames = (long)Math.Round((dblValue - lTotal) / dblFrmTime);
            // A fraction that rounds up to a whole second carries into the seconds.
            if (lFrames >= Math.Round(1.0 / dblFrmTime))
            {
                lTotal++;
                lFrames = 0;
            }

            long lHours = lTotal / 3600;
            long lMinutes = (lTotal % 3600) / 60;
            long lSeconds = (lTotal % 60);
            return lHours.ToString("00") + ":" + lMinutes.ToString("00") + ":" + lSeconds.ToString("00") + ":" + lFrames.ToString("00");
        }

        /// <summary>
        /// Parses timecode text into reference time, scanning right to left. Digits build a number,
        /// and each separator (or the first character) closes a field. Unlabelled fields fill
        /// frames, seconds, minutes, then hours from the right. A letter h/m/s/f sets the unit of
        /// the digits to its left, so "1h30m" is 5400 s. Any other character is skipped. Example at
        /// 25 fps: "00:01:02:12" gives 62 s plus 12 frames = 620,000,000 + 4,800,000 = 624,800,000.
        /// Empty text and the "--:--:--:--" placeholder both give 0.
        /// </summary>
        private Int64 String2RT(string strValue)
        {
            Int64 nSeconds = 0;
            Int64 nFrames = 0;
            int nValue = 0;
            int nMulti = 1;
            int nType = 0;

            // Reading from LastChar to FirstChar.
            for (int i = strValue.Length - 1; i >= 0; i--)
            {
                // Parse only numeric digits (0-9)
                if (strValue[i] >= '0' && strValue[i] <= '9')
                {
                    // Accumulate them, and multiply for 10.
                    nValue += (strValue[i] - '0') * nMulti;
                    nMulti *= 10;
                }

                // Have we reached final Digit or did we encounter separator?
                if (strValue[i] == ':' ||
                    strValue[i] == 'H' || strValue[i] == 'h' ||
                    strValue[i] == 'M' || strValue[i] == 'm' ||
                    strValue[i] == 'S' || strValue[i] == 's' ||
                    strValue[i] == 'F' || strValue[i] == 'f' ||
                    i == 0)
                {

                    // We should have values of seconds, minutes and hours in our variables
                    if (nType == 0)
                        nFrames = nValue;
                    else if (nType == 1)
                        nSeconds += nValue;
                    else if (nType == 2)
                        nSeconds += nValue * 60;
                    else if (nType == 3)
                        nSeconds += nValue * 3600;

                    // Called after storing the field just closed: chooses the unit of the next
                    // field to the left. Without a letter it simply steps up one unit; fields
                    // beyond hours are ignored.
                    if (strValue[i] == 'H' || strValue[i] == 'h')
                        nType = 3;
                    else if (strValue[i] == 'M' || strValue[i] == 'm')
                        nType = 2;
                    else if (strValue[i] == 'S' || strValue[i] == 's')
                        nType = 1;
                    else if (strValue[i] == 'F' || strValue[i] == 'f')
                        nType = 0;
                    else
                        nType++;
                    // Resets the accumulator so the next field starts from its own ones digit.
                    nValue = 0;
                    nMulti = 1;
                }
            }

            double dblFPS = m_dblRate;
            if (dblFPS == 0.0)
                dblFPS = 25.0;

            // Frames become whole reference-time units by dividing by the frame rate; the
            // fractional part is truncated.
            Int64 nValueToReturn = nSeconds * DS_ONESEC + (Int64)((nFrames * DS_ONESEC) / dblFPS);
            // Only a leading '-' negates the result; a '-' anywhere else is skipped as a
            // non-digit.
            if (strValue.Length > 0 && strValue[0] == '-')
            {
                nValueToReturn *= -1;
            }
            return nValueToReturn;
        }

        /// <summary>
        /// Runs in two stages. The first try fills the video-property combos, and any failure there
        /// is silently ignored. The second try builds the preview player; any failure there shows a
        /// message and closes the form.
        /// </summary>
        private void FormTrimmer_Load(object sender, EventArgs e)
        {
            try
            {
                MGPLAYOUTLib.MG_VID_PROPS VidPropsOrig = new MGPLAYOUTLib.MG_VID_PROPS();
                MGPLAYOUTLib.MG_VID_PROPS VidProps = new MGPLAYOUTLib.MG_VID_PROPS();
                MGPLAYOUTLib.MG_AUD_PROPS AudProps = new MGPLAYOUTLib.MG_AUD_PROPS();

                // The interlace and keep-aspect combos hold enum values, not strings. This lets
                // FindStringExact match the enum names below and lets OverrideProps cast
                // SelectedItem straight back.
                comboBoxInterlace.Items.Clear();
                comboBoxInterlace.Items.Add(MGPLAYOUTLib.eMGInterlace.eMGInterlaceAuto);
                comboBoxInterlace.Items.Add(MGPLAYOUTLib.eMGInterlace.eMGInterlaceNone);
                comboBoxInterlace.Items.Add(MGPLAYOUTLib.eMGInterlace.eMGInterlaceOdd);
                comboBoxInterlace.Items.Add(MGPLAYOUTLib.eMGInterlace.eMGInterlaceEven);
                comboBoxInterlace.Items.Add(MGPLAYOUTLib.eMGInterlace.eMGInterlace2of5Odd);
                comboBoxInterlace.Items.Add(MGPLAYOUTLib.eMGInterlace.eMGInterlace2of5Even);
                comboBoxInterlace.Items.Add(MGPLAYOUTLib.eMGInterlace.eMGInterlace3of5Odd);
                comboBoxInterlace.Items.Add(MGPLAYOUTLib.eMGInterlace.eMGInterlace3of5Even);
                comboBoxInterlace.Items.Add(MGPLAYOUTLib.eMGInterlace.eMGInterlace3of5EvenFrame);
                comboBoxInterlace.Items.Add(MGPLAYOUTLib.eMGInterlace.eMGInterlace3of5OddFrame);

                comboBoxAR.Items.Clear();
                comboBoxAR.Items.Add("<Auto>");
                comboBoxAR.Items.Add("Fullscreen 4:3 (1.33:1)");
                comboBoxAR.Items.Add("Widescreen 16:9 (1.78:1)");
                comboBoxAR.Items.Add("Widescreen 2.35:1");

                comboBoxMaintainAR.Items.Clear();
                comboBoxMaintainAR.Items.Add(MGPLAYOUTLib.eMGKeepAspect.eMGKeepAspectAuto);
                comboBoxMaintainAR.Items.Add(MGPLAYOUTLib.eMGKeepAspect.eMGKeepAspectBL);
                comboBoxMaintainAR.Items.Add(MGPLAYOUTLib.eMGKeepAspect.eMGKeepAspectCenter);
                comboBoxMaintainAR.Items.Add(MGPLAYOUTLib.eMGKeepAspect.eMGKeepAspectTL);

                // Selects the file first, so that GetInitialProps returns that file's original
                // properties and its current (possibly overridden) properties.
                m_pMGPlayout.SetTargetFile(m_nFile);
                m_pMGPlayout.GetInitialProps(ref VidPropsOrig, ref AudProps, ref VidProps);

                // Setting SelectedIndex raises SelectedIndexChanged, which calls OverrideProps.
                // Here, with no preview created and the other combos possibly still unselected,
                // that call throws inside its own try and changes nothing.
                int nIndex = comboBoxInterlace.FindStringExact(VidProps.eInterlace.ToString());
                if (nIndex >= 0)
                    comboBoxInterlace.SelectedIndex = nIndex;
                labelInterlace.Text = "Original: " + VidPropsOrig.eInterlace.ToString();

                // A 0:0 pair means automatic aspect, and 235:100 stands for 2.35:1. Pairs matching
                // none of the presets are set through Text instead of an index.
                if (VidProps.nAspectX == 0 && VidProps.nAspectY == 0)
                    comboBoxAR.SelectedIndex = 0;
                else if (VidProps.nAspectX == 4 && VidProps.nAspectY == 3)
                    comboBoxAR.SelectedIndex = 1;
                else if (VidProps.nAspectX == 16 && VidProps.nAspectY == 9)
                    comboBoxAR.SelectedIndex = 2;
                else if (VidProps.nAspectX == 235 && VidProps.nAspectY == 100)
                    comboBoxAR.SelectedIndex = 3;
                else
                    comboBoxAR.Text = "Custom: " + VidProps.nAspectX + ":" + VidProps.nAspectY;
                labelAR.Text = "Original: " + VidPropsOrig.nAspectX + ":" + VidPropsOrig.nAspectY;

                nIndex = comboBoxMaintainAR.FindStringExact(VidProps.eKeepAspect.ToString());
                if (nIndex >= 0)
                    comboBoxMaintainAR.SelectedIndex = nIndex;
            }
            catch (Exception)
            {
            }


            string strFile = "";
            try
            {
                m_pMGPlayout.GetFileName(m_nFile, ref strFile);
                this.Text = strFile;
                object pUnkwn = null;
                // The preview renders into panelPreview through its window handle; the new object
                // comes back in pUnkwn.
                m_pMGPlayout.CreateFilePreview(m_nFile, panelPreview.Handle.ToInt32(), 0, ref pUnkwn);
                m_pMGPlayer = pUnkwn as MGPLAYOUTLib.IMGObject;
                MGPLAYOUTLib.MGO_INFO mgInfo = new MGPLAYOUTLib.MGO_INFO();
                m_pMGPlayer.GetInfo(ref mgInfo);
                m_dblRate = mgInfo.dblFPS;
                // Pauses the preview and reads its current position.
                m_pMGPlayer.Pause();
                MGPLAYOUTLib.IMediaSeeking Seeking = m_pMGPlayer as MGPLAYOUTLib.IMediaSeeking;
                long lPos = 0;
                Seeking.GetCurrentPosition(ref lPos);
                textBoxPos.Text = RT2String(lPos);

                MGPLAYOUTLib.IMGFileSource pFileSource = m_pMGPlayer as MGPLAYOUTLib.IMGFileSource;
                double dblInTime = 0.0, dblOutTime = 0.0, dblDurTime = 0.0;
                int nLoop = 0;
                pFileSource.GetInOut(ref dblInTime, ref dblOutTime, ref dblDurTime, ref nLoop);
                textBoxIn.Text = DBL2String(dblInTime);
                // An Out that is not after In (for example 0) is treated as unset, so the box
                // shows the file duration instead.
                textBoxOut.Text = DBL2String(CheckCondition(dblOutTime > dblInTime, dblOutTime, dblDurTime));
                checkBoxLoop.Checked = (nLoop != 0);
                // Once the stored In/Out are copied into the text boxes, the player's range is
                // opened to the whole file (0 to -1) so scrubbing is not limited. The edited marks
                // reach the player again only through [>] or Apply.
                pFileSource.SetInOut(0.0, -1.0, Bool2Int(checkBoxLoop.Checked));

                // Passing false fills the picture controls from the player instead of writing
                // them.
                UpdateBC(false);
                UpdateColors(false);
                UpdateCropAndBorders(false);

                ShowInOut();
                timerPos.Enabled = true;
                timerVU.Enabled = true;
            }
            catch (Exception ei)
            {
                MessageBox.Show("Error create MG Player Object for '" + strFile + "' (Index:" + m_nFile + ") file:" + "\n\n" + ei.ToString(), "AlnoDex MG Playout Demo");
                Close();
                return;
            }
        }

        /// <summary>
        /// Timers stop first so no tick polls the player while it is shut down. Stop sits in a try
        /// because m_pMGPlayer is null if loading failed.
        /// </summary>
        private void FormTrimmer_FormClosing(object sender, FormClosingEventArgs e)
        {
            timerVU.Enabled = false;
            timerPos.Enabled = false;
            try
            {
                m_pMGPlayer.Stop();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Only the stopped state starts playback, after reopening the full-file range; any other
        /// state is sent Pause. Once the preview is running, timerPos keeps the button text in step
        /// with the real state.
        /// </summary>
        private void buttonPlayPause_Click(object sender, EventArgs e)
        {
            try
            {
                MGPLAYOUTLib.MGO_INFO mgInfo = new MGPLAYOUTLib.MGO_INFO();
                m_pMGPlayer.GetInfo(ref mgInfo);

                if (mgInfo.eState == MGPLAYOUTLib.eMGState.eMGStateStopped)
                {
                    MGPLAYOUTLib.IMGFileSource pFileSource = m_pMGPlayer as MGPLAYOUTLib.IMGFileSource;
                    pFileSource.SetInOut(0.0, -1.0, Bool2Int(checkBoxLoop.Checked));
                    buttonPlayPause.Text = "Pause";
                    m_pMGPlayer.Start(0);
                }
                else
                {
                    buttonPlayPause.Text = "Play";
                    m_pMGPlayer.Pause();
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Maps the slider's 0–1000 range onto the longer of Out and duration. Example: value 250
        /// over a 40 s file gives 250 × 400,000,000 / 1000 = 100,000,000, shown as "00:00:10:00".
        /// While the mouse holds the slider, only the text is updated. The seek happens when
        /// capture is released and this handler runs again with Capture false.
        /// </summary>
        private void trackPos_Scroll(object sender, EventArgs e)
        {
            try
            {
                MGPLAYOUTLib.IMediaSeeking Seeking = m_pMGPlayer as MGPLAYOUTLib.IMediaSeeking;

                MGPLAYOUTLib.IMGFileSource pFileSource = m_pMGPlayer as MGPLAYOUTLib.IMGFileSource;
                double dblInTime = 0.0, dblOutTime = 0.0, dblDurTime = 0.0;
                int nLoop = 0;
                pFileSource.GetInOut(ref dblInTime, ref dblOutTime, ref dblDurTime, ref nLoop);
                Int64 lDurTime = (Int64)(Max(dblOutTime, dblDurTime) * DS_ONESEC);

                Int64 lCurTime = trackPos.Value * lDurTime / trackPos.Maximum;
                textBoxPos.Text = RT2String(lCurTime);
                if (trackPos.Capture == false)
                {
                    pFileSource.SetInOut(0.0, -1.0, Bool2Int(checkBoxLoop.Checked));
                    Int64 tStop = 0;
                    Seeking.SetPositions(ref lCurTime, 1, ref tStop, 0);
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Jumps the thumb to the clicked point, treating 12 px at each end as the track margin.
        /// Example: client width 648 and a click at x=324 give (324−12) × 1000 / 624 = 500. No seek
        /// happens here; it follows on mouse release through trackPos_MouseCaptureChanged.
        /// </summary>
        private void trackPos_MouseDown(object sender, MouseEventArgs e)
        {
            Rectangle rcClient = trackPos.ClientRectangle;
            int nNewValue = (e.X - 12) * trackPos.Maximum / (rcClient.Width - 24);
            nNewValue = Max(nNewValue, 0);
            nNewValue = Min(nNewValue, trackPos.Maximum);
            trackPos.Value = nNewValue;
        }

        /// <summary>
        /// Capture changes both when the slider is pressed and when it is released. Only the
        /// release call, with Capture false, seeks.
        /// </summary>
        private void trackPos_MouseCaptureChanged(object sender, EventArgs e)
        {
            trackPos_Scroll(sender, e);
        }

        private void timerPos_Tick(object sender, EventArgs e)
        {
            UpdatePos();
        }
        /// <summary>
        /// Called every 30 ms by timerPos. It moves the slider to the playing position unless the
        /// user is dragging it, so the poll does not fight the drag.
        /// </summary>
        private void UpdatePos()
        {
            try
            {
                MGPLAYOUTLib.IMediaSeeking Seeking = m_pMGPlayer as MGPLAYOUTLib.IMediaSeeking;
                if (trackPos.Capture == false)
                {
                    Int64 lCurTime = 0;
                    Seeking.GetCurrentPosition(ref lCurTime);
                    MGPLAYOUTLib.IMGFileSource pFileSource = m_pMGPlayer as MGPLAYOUTLib.IMGFileSource;
                    double dblInTime = 0.0, dblOutTime = 0.0, dblDurTime = 0.0;
                    int nLoop = 0;
                    pFileSource.GetInOut(ref dblInTime, ref dblOutTime, ref dblDurTime, ref nLoop);
                    Int64 lDurTime = (Int64)(Max(dblOutTime, dblDurTime) * DS_ONESEC);


                    // Scales the position onto the slider using the same span as trackPos_Scroll,
                    // so both directions agree.
                    if (lDurTime > 0)
                        trackPos.Value = (int)(lCurTime * trackPos.Maximum / lDurTime);
                    else
                        trackPos.Value = 0;
                    // Leaves the position text alone while the user types in it or is about to
                    // press its Go button, so the typed value is not overwritten.
                    if (textBoxPos.Focused == false && buttonGoPos.Focused == false)
                        textBoxPos.Text = RT2String(lCurTime);
                }
                MGPLAYOUTLib.MGO_INFO mgInfo = new MGPLAYOUTLib.MGO_INFO();
                m_pMGPlayer.GetInfo(ref mgInfo);
                if (mgInfo.eState == MGPLAYOUTLib.eMGState.eMGStateStopped)
                {
                    buttonPlayPause.Text = "Play";
                }
                else
                {
                    buttonPlayPause.Text = "Pause";
                }
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Pauses, reopens the full range so the In point is reachable, and seeks to the typed In
        /// time. A placeholder In parses as 0 and seeks to the start.
        /// </summary>
        private void buttonGoIn_Click(object sender, EventArgs e)
        {
            try
            {
                MGPLAYOUTLib.IMediaSeeking Seeking = m_pMGPlayer as MGPLAYOUTLib.IMediaSeeking;
                Int64 lCurTime = String2RT(textBoxIn.Text);
                m_pMGPlayer.Pause();
                MGPLAYOUTLib.IMGFileSource pFileSource = m_pMGPlayer as MGPLAYOUTLib.IMGFileSource;
                pFileSource.SetInOut(0.0, -1.0, Bool2Int(checkBoxLoop.Checked));
                buttonPlayPause.Text = "Play";
                Int64 tStop = 0;
                Seeking.SetPositions(ref lCurTime, 1, ref tStop, 0);
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Same as buttonGoIn_Click, but for the typed Out time.
        /// </summary>
        private void buttonGoOut_Click(object sender, EventArgs e)
        {
            try
            {
                MGPLAYOUTLib.IMediaSeeking Seeking = m_pMGPlayer as MGPLAYOUTLib.IMediaSeeking;
                Int64 lCurTime = String2RT(textBoxOut.Text);
                m_pMGPlayer.Pause();
                MGPLAYOUTLib.IMGFileSource pFileSource = m_pMGPlayer as MGPLAYOUTLib.IMGFileSource;
                pFileSource.SetInOut(0.0, -1.0, Bool2Int(checkBoxLoop.Checked));
                buttonPlayPause.Text = "Play";
                Int64 tStop = 0;
                Seeking.SetPositions(ref lCurTime, 1, ref tStop, 0);
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Previews only the marked section. It converts both text marks to seconds (for example
        /// "00:00:02:00" becomes 2.0), sets them as the player's range, seeks to In and starts.
        /// </summary>
        private void buttonPlayInOut_Click(object sender, EventArgs e)
        {
            try
            {
                MGPLAYOUTLib.IMGFileSource pFileSource = m_pMGPlayer as MGPLAYOUTLib.IMGFileSource;
                double dblInTime = (double)String2RT(textBoxIn.Text) / DS_ONESEC;
                double dblOutTime = (double)String2RT(textBoxOut.Text) / DS_ONESEC;
                pFileSource.SetInOut(dblInTime, dblOutTime, Bool2Int(checkBoxLoop.Checked));
                MGPLAYOUTLib.IMediaSeeking Seeking = m_pMGPlayer as MGPLAYOUTLib.IMediaSeeking;
                Int64 lCurTime = String2RT(textBoxIn.Text);
                Int64 tStop = 0;
                Seeking.SetPositions(ref lCurTime, 1, ref tStop, 0);
                m_pMGPlayer.Start(0);
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Keeps whatever range the player currently has and changes only the loop flag.
        /// </summary>
        private void checkBoxLoop_CheckedChanged(object sender, EventArgs e)
        {
            try
            {
                MGPLAYOUTLib.IMGFileSource pFileSource = m_pMGPlayer as MGPLAYOUTLib.IMGFileSource;
                double dblInTime = 0.0, dblOutTime = 0.0, dblDurTime = 0.0;
                int nLoop = 0;
                pFileSource.GetInOut(ref dblInTime, ref dblOutTime, ref dblDurTime, ref nLoop);
                pFileSource.SetInOut(dblInTime, dblOutTime, Bool2Int(checkBoxLoop.Checked));
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Takes the current position as In. If the existing Out is not after it, Out is replaced
        /// by the placeholder, which later parses as 0; otherwise the duration box is recalculated.
        /// ShowInOut then redraws the marked span.
        /// </summary>
        private void buttonMarkIn_Click(object sender, EventArgs e)
        {
            try
            {
                MGPLAYOUTLib.IMediaSeeking Seeking = m_pMGPlayer as MGPLAYOUTLib.IMediaSeeking;
                Int64 lCurTime = 0;
                Seeking.GetCurrentPosition(ref lCurTime);
                textBoxIn.Text = RT2String(lCurTime);

                Int64 lMarkOut = String2RT(textBoxOut.Text);
                if (lMarkOut <= lCurTime)
                {
                    textBoxOut.Text = "--:--:--:--";
                }
                else
                {
                    textBoxDuration.Text = RT2String(lMarkOut - lCurTime);
                }

                ShowInOut();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Mirror of buttonMarkIn_Click: the current position becomes Out, and an In that is not
        /// before it is replaced by the placeholder.
        /// </summary>
        private void buttonMarkOut_Click(object sender, EventArgs e)
        {
            try
            {
                MGPLAYOUTLib.IMediaSeeking Seeking = m_pMGPlayer as MGPLAYOUTLib.IMediaSeeking;
                Int64 lCurTime = 0;
                Seeking.GetCurrentPosition(ref lCurTime);
                textBoxOut.Text = RT2String(lCurTime);

                Int64 lMarkIn = String2RT(textBoxIn.Text);
                if (lMarkIn >= lCurTime)
                {
                    textBoxIn.Text = "--:--:--:--";
                }
                else
                {
                    textBoxDuration.Text = RT2String(lCurTime - lMarkIn);
                }
                ShowInOut();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Pauses and seeks to the typed position without changing the player's range.
        /// </summary>
        private void buttonGoPos_Click(object sender, EventArgs e)
        {
            try
            {
                MGPLAYOUTLib.IMediaSeeking Seeking = m_pMGPlayer as MGPLAYOUTLib.IMediaSeeking;
                Int64 lCurTime = String2RT(textBoxPos.Text);
                m_pMGPlayer.Pause();
                buttonPlayPause.Text = "Play";
                Int64 tStop = 0;
                Seeking.SetPositions(ref lCurTime, 1, ref tStop, 0);
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Enter normalises the typed text by parsing and reformatting it. For example, "90s"
        /// becomes "00:01:30:00".
        /// </summary>
        private void textBoxPos_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Return)
            {
                Int64 lCurTime = String2RT(textBoxPos.Text);
                textBoxPos.Text = RT2String(lCurTime);
            }
        }
        /// <summary>
        /// Enter normalises In and keeps Out and duration consistent, with the same rules as
        /// buttonMarkIn_Click.
        /// </summary>
        private void textBoxIn_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Return)
            {
                Int64 lCurTime = String2RT(textBoxIn.Text);
                Int64 lOutTime = String2RT(textBoxOut.Text);
                textBoxIn.Text = RT2String(lCurTime);
                if (lOutTime <= lCurTime)
                {
                    textBoxOut.Text = "--:--:--:--";
                }
                else
                {
                    textBoxDuration.Text = RT2String(lOutTime - lCurTime);
                }
                ShowInOut();
            }
        }

        /// <summary>
        /// Enter normalises Out; an In that is not before it becomes the placeholder.
        /// </summary>
        private void textBoxOut_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Return)
            {
                Int64 lCurTime = String2RT(textBoxIn.Text);
                Int64 lOutTime = String2RT(textBoxOut.Text);
                textBoxOut.Text = RT2String(lOutTime);
                if (lOutTime <= lCurTime)
                {
                    textBoxIn.Text = "--:--:--:--";
                }
                else
                {
                    textBoxDuration.Text = RT2String(lOutTime - lCurTime);
                }
                ShowInOut();
            }
        }

        /// <summary>
        /// Enter normalises the duration and sets Out to In plus duration. It skips that when In
        /// holds the exact placeholder text.
        /// </summary>
        private void textBoxDuration_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Return)
            {
                Int64 lDuration = String2RT(textBoxDuration.Text);
                textBoxDuration.Text = RT2String(lDuration);

                Int64 lCurTime = String2RT(textBoxIn.Text);
                if (textBoxIn.Text != "--:--:--:--")
                {
                    textBoxOut.Text = RT2String(lCurTime + lDuration);
                }
                ShowInOut();
            }
        }

        /// <summary>
        /// Draws the green marks bar over the slider for the span between In and Out. Out is
        /// clamped to the file duration from GetDuration, and the same 12 px margins as
        /// trackPos_MouseDown are used. Example: a 648 px slider gives 624 px for a 40 s file. In
        /// 10 s and Out 20 s then give width 156 px and left −7 + 12 + 156 = 161.
        /// </summary>
        private void ShowInOut()
        {
            try
            {
                double dbl = 0.0;
                Int64 lMarkIn = String2RT(textBoxIn.Text);
                Int64 lMarkOut = String2RT(textBoxOut.Text);
                MGPLAYOUTLib.IMediaSeeking Seeking = m_pMGPlayer as MGPLAYOUTLib.IMediaSeeking;
                Int64 lDurTime = 0;
                Seeking.GetDuration(ref lDurTime);
                lMarkOut = CheckCondition((lMarkOut < lDurTime), lMarkOut, lDurTime);
                if (lDurTime > 0)
                {
                    Rectangle rcClient = trackPos.ClientRectangle;
                    dbl = (double)(rcClient.Width - 24) / lDurTime;
                    labelMarks.Width = (int)((lMarkOut - lMarkIn) * dbl);
                    labelMarks.Left = (int)(trackPos.Left + 12 + (lMarkIn * dbl));
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Sets the gain of channel 0 straight from the slider value, which runs from −60 to 30.
        /// </summary>
        private void trackBarLeft_Scroll(object sender, EventArgs e)
        {
            try
            {
                MGPLAYOUTLib.IMGAudio pAudio = m_pMGPlayer as MGPLAYOUTLib.IMGAudio;
                pAudio.SetAudioGain(0, trackBarLeft.Value, 0);
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Same as trackBarLeft_Scroll, for channel 1.
        /// </summary>
        private void trackBarRight_Scroll(object sender, EventArgs e)
        {
            try
            {
                MGPLAYOUTLib.IMGAudio pAudio = m_pMGPlayer as MGPLAYOUTLib.IMGAudio;
                pAudio.SetAudioGain(1, trackBarRight.Value, 0);
            }
            catch (Exception)
            {
            }

        }

        /// <summary>
        /// Polls both channel levels and maps −60..0 onto 0..200 px, the width of the level bars.
        /// Lower values are clamped to −60; for example, −15 gives 45 × 200 / 60 = 150 px. Values
        /// above 0 give widths past 200.
        /// </summary>
        private void timerVU_Tick(object sender, EventArgs e)
        {
            try
            {
                MGPLAYOUTLib.IMGAudio pAudio = m_pMGPlayer as MGPLAYOUTLib.IMGAudio;
                double dblLeft = 0.0, dblRight = 0.0;
                pAudio.GetAudioLevel(0, ref dblLeft);
                pAudio.GetAudioLevel(1, ref dblRight);
                dblLeft = CheckCondition(dblLeft > -60.0, dblLeft, -60.0);
                dblRight = CheckCondition(dblRight > -60.0, dblRight, -60.0);
                labelLevelLeft.Width = (int)((dblLeft + 60.0) * 200.0 / 60.0);
                labelLevelRight.Width = (int)((dblRight + 60.0) * 200.0 / 60.0);
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// When bStore is true, writes the sliders to the player divided by 100 (gain slider 150
        /// means 1.5), with white and black levels fixed at 1.0 and 0.0. When false, reads the
        /// player back into the controls. m_bReading stays set during the read so that checkbox
        /// events do not write half-read values back.
        /// </summary>
        private void UpdateBC(bool bStore)
        {
            try
            {
                MGPLAYOUTLib.IMGVideo pVideo = m_pMGPlayer as MGPLAYOUTLib.IMGVideo;
                if (bStore == true)
                {
                    MGPLAYOUTLib.MG_BRIGHT_CONT_PARAM BCParam = new MGPLAYOUTLib.MG_BRIGHT_CONT_PARAM();
                    BCParam.dblWhiteLevel = 1.0;
                    BCParam.dblBlackLevel = 0.0;
                    BCParam.dblColorGain = trackBarGain.Value / 100.0;
                    BCParam.dblBrightness = trackBarBright.Value / 100.0;
                    BCParam.dblContrast = trackBarContrast.Value / 100.0;
                    pVideo.SetBrightContParam(ref BCParam, Bool2Int(checkBoxBC.Checked), 0);
                }
                else
                {
                    MGPLAYOUTLib.MG_BRIGHT_CONT_PARAM BCParam = new MGPLAYOUTLib.MG_BRIGHT_CONT_PARAM();
                    int nUse = 0;
                    m_bReading = true;
                    pVideo.GetBrightContParam(ref BCParam, ref nUse);
                    checkBoxBC.Checked = CheckCondition(nUse != 0, true, false);
                    trackBarGain.Value = (int)(BCParam.dblColorGain * 100.0);
                    trackBarBright.Value = (int)(BCParam.dblBrightness * 100.0);
                    trackBarContrast.Value = (int)(BCParam.dblContrast * 100.0);
                }
            }
            catch (Exception)
            {
            }
            // Cleared outside the try, so an exception while reading cannot leave change handlers
            // muted.
            m_bReading = false;
        }
        /// <summary>
        /// Same store/read pattern as UpdateBC, for the Y/U/V levels and the Y and UV gains, all
        /// scaled by 100.
        /// </summary>
        private void UpdateColors(bool bStore)
        {
            try
            {
                MGPLAYOUTLib.IMGVideo pVideo = m_pMGPlayer as MGPLAYOUTLib.IMGVideo;
                if (bStore == true)
                {
                    MGPLAYOUTLib.MG_COLOR_PARAM Color = new MGPLAYOUTLib.MG_COLOR_PARAM();
                    Color.dblYlevel = trackBarYLevel.Value / 100.0;
                    Color.dblUlevel = trackBarULevel.Value / 100.0;
                    Color.dblVlevel = trackBarVLevel.Value / 100.0;
                    Color.dblYGain = trackBarYGain.Value / 100.0;
                    Color.dblUVGain = trackBarUVGain.Value / 100.0;
                    pVideo.SetColorParam(ref Color, Bool2Int(checkBoxColor.Checked), 0);
                }
                else
                {
                    MGPLAYOUTLib.MG_COLOR_PARAM Color = new MGPLAYOUTLib.MG_COLOR_PARAM();
                    int nUse = 0;
                    m_bReading = true;
                    pVideo.GetColorParam(ref Color, ref nUse);
                    checkBoxColor.Checked = CheckCondition(nUse != 0, true, false);
                    trackBarYLevel.Value = (int)(Color.dblYlevel * 100.0);
                    trackBarULevel.Value = (int)(Color.dblUlevel * 100.0);
                    trackBarVLevel.Value = (int)(Color.dblVlevel * 100.0);
                    trackBarYGain.Value = (int)(Color.dblYGain * 100.0);
                    trackBarUVGain.Value = (int)(Color.dblUVGain * 100.0);
                }
            }
            catch (Exception)
            {
            }
            m_bReading = false;
        }

        /// <summary>
        /// Stores or reads crop and border rectangles. An unchecked box stores an all-zero
        /// rectangle, which is how that feature is switched off. Crop fields allow −1000..1000 and
        /// border fields 0..1000, in steps of 2.
        /// </summary>
        private void UpdateCropAndBorders(bool bStore)
        {
            try
            {
                MGPLAYOUTLib.IMGVideo pVideo = m_pMGPlayer as MGPLAYOUTLib.IMGVideo;
                if (bStore == true)
                {
                    MGPLAYOUTLib.tagRECT Crop = new MGPLAYOUTLib.tagRECT();
                    if (checkBoxCrop.Checked == true)
                    {
                        Crop.left = (int)numericL.Value;
                        Crop.top = (int)numericT.Value;
                        Crop.right = (int)numericR.Value;
                        Crop.bottom = (int)numericB.Value;
                    }
                    pVideo.SetVideoCropping(ref Crop, 0);
                    MGPLAYOUTLib.tagRECT Borders = new MGPLAYOUTLib.tagRECT();
                    if (checkBoxBorders.Checked == true)
                    {
                        Borders.left = (int)numericBL.Value;
                        Borders.top = (int)numericBT.Value;
                        Borders.right = (int)numericBR.Value;
                        Borders.bottom = (int)numericBB.Value;
                    }
                    pVideo.SetBorders(ref Borders, 0);
                }
                else
                {
                    int nUse = 0;
                    MGPLAYOUTLib.tagRECT Borders = new MGPLAYOUTLib.tagRECT();
                    // GetBorders fills the border fields (BL, BT, BR, BB) and GetVideoCropping
                    // below fills the crop fields. Each checkbox is derived from
                    // whether its rectangle is nonzero; nUse is not consulted.
                    m_bReading = true;
                    // Each numeric assignment here would raise numericBorderCrop_ValueChanged;
                    // m_bReading keeps those events from storing a partly filled rectangle.
                    pVideo.GetBorders(ref Borders, ref nUse);
                    numericBL.Value = Borders.left;
                    numericBT.Value = Borders.top;
                    numericBR.Value = Borders.right;
                    numericBB.Value = Borders.bottom;
                    checkBoxBorders.Checked = CheckCondition(Borders.left != 0 || Borders.top != 0 || Borders.right != 0 || Borders.bottom != 0, true, false);

                    nUse = 0;
                    MGPLAYOUTLib.tagRECT Crop = new MGPLAYOUTLib.tagRECT();
                    pVideo.GetVideoCropping(ref Crop, ref nUse);
                    numericL.Value = Crop.left;
                    numericT.Value = Crop.top;
                    numericR.Value = Crop.right;
                    numericB.Value = Crop.bottom;
                    checkBoxCrop.Checked = CheckCondition(Crop.left != 0 || Crop.top != 0 || Crop.right != 0 || Crop.bottom != 0, true, false);
                }
            }
            catch (Exception)
            {
            }
            m_bReading = false;
        }
        /// <summary>
        /// Writes neutral values (gain 1.0, brightness and contrast 0) and keeps the current enable
        /// flag. It then re-reads the player so the sliders move, for example gain back to 100.
        /// </summary>
        private void buttonResetBC_Click(object sender, EventArgs e)
        {
            try
            {
                MGPLAYOUTLib.IMGVideo pVideo = m_pMGPlayer as MGPLAYOUTLib.IMGVideo;
                MGPLAYOUTLib.MG_BRIGHT_CONT_PARAM BCParam = new MGPLAYOUTLib.MG_BRIGHT_CONT_PARAM();
                BCParam.dblWhiteLevel = 1.0;
                BCParam.dblBlackLevel = 0.0;
                BCParam.dblColorGain = 1.0;
                BCParam.dblBrightness = 0.0;
                BCParam.dblContrast = 0.0;
                pVideo.SetBrightContParam(ref BCParam, Bool2Int(checkBoxBC.Checked), 0);

                UpdateBC(false);
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Same as buttonResetBC_Click, for the colour parameters: levels 0 and gains 1.0.
        /// </summary>
        private void buttonResetColors_Click(object sender, EventArgs e)
        {
            try
            {
                MGPLAYOUTLib.IMGVideo pVideo = m_pMGPlayer as MGPLAYOUTLib.IMGVideo;
                MGPLAYOUTLib.MG_COLOR_PARAM Color = new MGPLAYOUTLib.MG_COLOR_PARAM();
                Color.dblYlevel = 0.0;
                Color.dblUlevel = 0.0;
                Color.dblVlevel = 0.0;
                Color.dblYGain = 1.0;
                Color.dblUVGain = 1.0;
                pVideo.SetColorParam(ref Color, Bool2Int(checkBoxColor.Checked), 0);

                UpdateColors(false);
            }
            catch (Exception)
            {
            }
        }

        private void checkBoxBC_CheckedChanged(object sender, EventArgs e)
        {
            if (!m_bReading)
                UpdateBC(true);
        }

        /// <summary>
        /// Shared by the gain, brightness and contrast sliders. Scroll is raised by user moves
        /// rather than by setting Value in code, so no m_bReading check is needed.
        /// </summary>
        private void trackBarBC_Scroll(object sender, EventArgs e)
        {
            UpdateBC(true);
        }

        private void checkBoxColor_CheckedChanged(object sender, EventArgs e)
        {
            if (!m_bReading)
                UpdateColors(true);
        }

        /// <summary>
        /// Shared by all five colour sliders; it writes all colour values together.
        /// </summary>
        private void trackBarColors_Scroll(object sender, EventArgs e)
        {
            UpdateColors(true);
        }

        /// <summary>
        /// The button's DialogResult is OK, so the dialog closes after this. It stops the preview
        /// and writes the text In/Out to the player as seconds; a placeholder mark is written as 0.
        /// </summary>
        private void buttonApply_Click(object sender, EventArgs e)
        {
            try
            {
                m_pMGPlayer.Stop();
                MGPLAYOUTLib.IMGFileSource pFileSource = m_pMGPlayer as MGPLAYOUTLib.IMGFileSource;
                double dblInTime = (double)String2RT(textBoxIn.Text) / DS_ONESEC;
                double dblOutTime = (double)String2RT(textBoxOut.Text) / DS_ONESEC;
                pFileSource.SetInOut(dblInTime, dblOutTime, Bool2Int(checkBoxLoop.Checked));
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Stops the preview only; the text marks are not written to the player.
        /// </summary>
        private void buttonCancel_Click(object sender, EventArgs e)
        {
            try
            {
                m_pMGPlayer.Stop();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Reapplies the interlace, aspect and keep-aspect choices to the player, then rebuilds it.
        /// The state and position are captured first because Reinitialize replaces the playback
        /// state. Afterwards it seeks back (start and stop both at the saved position) and leaves
        /// the preview paused if it was stopped, otherwise running. An unselected enum combo makes
        /// the cast throw, so nothing is applied.
        /// </summary>
        private void OverrideProps()
        {
            try
            {
                MGPLAYOUTLib.MGO_INFO mgInfo = new MGPLAYOUTLib.MGO_INFO();
                m_pMGPlayer.GetInfo(ref mgInfo);
                Int64 lCurTime = 0;
                MGPLAYOUTLib.IMediaSeeking Seeking = m_pMGPlayer as MGPLAYOUTLib.IMediaSeeking;
                Seeking.GetCurrentPosition(ref lCurTime);

                MGPLAYOUTLib.MG_VID_PROPS VidPropsOrig = new MGPLAYOUTLib.MG_VID_PROPS();
                MGPLAYOUTLib.MG_VID_PROPS VidProps = new MGPLAYOUTLib.MG_VID_PROPS();
                MGPLAYOUTLib.MG_AUD_PROPS AudProps = new MGPLAYOUTLib.MG_AUD_PROPS();
                m_pMGPlayer.GetInitialProps(ref VidPropsOrig, ref AudProps, ref VidProps);

                VidProps.eInterlace = (MGPLAYOUTLib.eMGInterlace)comboBoxInterlace.SelectedItem;
                VidProps.eKeepAspect = (MGPLAYOUTLib.eMGKeepAspect)comboBoxMaintainAR.SelectedItem;
                // Any AR index other than 0–3, such as −1 for a custom pair, leaves the aspect
                // fields from GetInitialProps unchanged.
                if (comboBoxAR.SelectedIndex == 0)
                {
                    VidProps.nAspectX = 0;
                    VidProps.nAspectY = 0;
                }
                else if (comboBoxAR.SelectedIndex == 1)
                {
                    VidProps.nAspectX = 4;
                    VidProps.nAspectY = 3;
                }
                else if (comboBoxAR.SelectedIndex == 2)
                {
                    VidProps.nAspectX = 16;
                    VidProps.nAspectY = 9;
                }
                else if (comboBoxAR.SelectedIndex == 3)
                {
                    VidProps.nAspectX = 235;
                    VidProps.nAspectY = 100;
                }

                m_pMGPlayer.OverrideInitialVideoProps(ref VidProps);
                MGPLAYOUTLib.IMGPlayer pPlayer = m_pMGPlayer as MGPLAYOUTLib.IMGPlayer;
                pPlayer.Reinitialize();
                Seeking.SetPositions(ref lCurTime, 1, ref lCurTime, 0);

                if (mgInfo.eState == MGPLAYOUTLib.eMGState.eMGStateStopped)
                {
                    m_pMGPlayer.Pause();
                }
                else
                {
                    m_pMGPlayer.Start(1);
                }
            }
            catch (Exception)
            {
            }

        }

        /// <summary>
        /// A change in any of the three property combos rebuilds the player through OverrideProps.
        /// </summary>
        private void comboBoxInterlace_SelectedIndexChanged(object sender, EventArgs e)
        {
            OverrideProps();
        }

        private void comboBoxAR_SelectedIndexChanged(object sender, EventArgs e)
        {
            OverrideProps();
        }

        private void comboBoxMaintainAR_SelectedIndexChanged(object sender, EventArgs e)
        {
            OverrideProps();
        }

        /// <summary>
        /// This handler and the next two write both rectangles together, and do nothing while the
        /// controls are being filled from the player.
        /// </summary>
        private void checkBoxCrop_CheckedChanged(object sender, EventArgs e)
        {
            if (!m_bReading)
                UpdateCropAndBorders(true);
        }

        private void checkBoxBorders_CheckedChanged(object sender, EventArgs e)
        {
            if (!m_bReading)
                UpdateCropAndBorders(true);
        }

        /// <summary>
        /// Shared by all eight crop and border fields.
        /// </summary>
        private void numericBorderCrop_ValueChanged(object sender, EventArgs e)
        {
            if (!m_bReading)
                UpdateCropAndBorders(true);
        }

    }
}

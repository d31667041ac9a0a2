using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace Playout_WPF
{
    /// <summary>
    /// Interaction logic for MainWindow.xaml
    /// </summary>
    public partial class MainWindow : Window
    {
        /// <summary>
        /// Stays null if construction fails in Window_Loaded, which is why most handlers test it
        /// before use.
        /// </summary>
        MGPLAYOUTLib.CoMGPlayoutClass    m_objPlayout;

        /// <summary>
        /// One sink instance serves two roles: FillOutputDevices enumerates devices and lines
        /// through it, and checkOutput_Checked attaches it to the playout.
        /// </summary>
        MGDECKLINKLib.CoDeckLinkSink        m_objDLCapture;
        /// <summary>
        /// The same object as m_objDLCapture, cast to IMGObject for the Init/Start/Close calls.
        /// </summary>
        MGDECKLINKLib.IMGObject             mgDLObject;

        /// <summary>
        /// Null if its constructor throws; buttonCGPropPage_Click checks for that.
        /// </summary>
        MLCHARGENLib.CoMLCharGenClass   m_objMLCharGen;

        /// <summary>
        /// AddFile holds this lock while it targets a file and reads that file's properties, so
        /// those reads belong to the file just targeted.
        /// </summary>
        object  m_csSeeking;

        /// <summary>
        /// Output video properties as read back from the playout after SetOutputProps; DBL2String
        /// takes its frame rate from dblRate here.
        /// </summary>
        MGPLAYOUTLib.MG_VID_PROPS       m_vidProps;

        /// <summary>
        /// Serves both as the playout's Init name and as the host part of the preview URI, so the
        /// MediaElement reaches this window's playout; stays null if playout creation fails.
        /// </summary>
        string id;

        public MainWindow()
        {
            InitializeComponent();

            // Created here so the lock exists before any handler can run.
            m_csSeeking = new object();
        }

        /// <summary>
        /// Order matters: the pickers are filled first, then the playout is created and configured,
        /// output props are set before Init, and the preview URI is set last because it needs id.
        /// </summary>
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            comboRes.Items.Clear();
            // All-zero values go straight into MG_VID_PROPS when this entry is chosen.
            comboRes.Items.Add(new CResInfo(0, 0, 0, 0, 0, 0, "Auto (as in first file)"));
            comboRes.Items.Add(new CResInfo(320, 240, 0, 0, 25, MGPLAYOUTLib.eMGInterlace.eMC_NONE_FIELDS, "320x240 QVGA"));
            comboRes.Items.Add(new CResInfo(640, 480, 0, 0, 25, MGPLAYOUTLib.eMGInterlace.eMC_NONE_FIELDS, "640x480 VGA"));
            comboRes.Items.Add(new CResInfo(800, 600, 0, 0, 25, MGPLAYOUTLib.eMGInterlace.eMC_NONE_FIELDS, "800x600 SVGA"));
            comboRes.Items.Add(new CResInfo(1024, 768, 0, 0, 25, MGPLAYOUTLib.eMGInterlace.eMC_NONE_FIELDS, "1024x768 XGA"));
            // A 0:0 aspect, as in the progressive entries, means no aspect ratio is given for that
            // format.
            comboRes.Items.Add(new CResInfo(720, 576,   4,3, 25, MGPLAYOUTLib.eMGInterlace.eMC_UPPER_FIELD_FIRST, "720x576 PAL 4:3"));
            comboRes.Items.Add(new CResInfo(720, 576,   16,9, 25, MGPLAYOUTLib.eMGInterlace.eMC_UPPER_FIELD_FIRST, "720x576 PAL 16:9"));
            comboRes.Items.Add(new CResInfo(720, 480,   4,3, 29.97, MGPLAYOUTLib.eMGInterlace.eMC_LOWER_FIELD_FIRST, "720x480 NTSC (Digital) 4:3"));
            comboRes.Items.Add(new CResInfo(720, 480,   16,9, 29.97, MGPLAYOUTLib.eMGInterlace.eMC_LOWER_FIELD_FIRST, "720x480 NTSC (Digital) 16:9"));
            comboRes.Items.Add(new CResInfo(720, 486,   4,3, 29.97, MGPLAYOUTLib.eMGInterlace.eMC_LOWER_FIELD_FIRST, "720x486 NTSC (Analog) 4:3"));
            comboRes.Items.Add(new CResInfo(720, 486,   16,9, 29.97, MGPLAYOUTLib.eMGInterlace.eMC_LOWER_FIELD_FIRST, "720x486 NTSC (Analog) 16:9"));
            comboRes.Items.Add(new CResInfo(1280, 720,  16,9, 23.976, MGPLAYOUTLib.eMGInterlace.eMC_NONE_FIELDS,    "1280x720 HD720 23.98p"));
            comboRes.Items.Add(new CResInfo(1280, 720,  16,9, 24.0 , MGPLAYOUTLib.eMGInterlace.eMC_NONE_FIELDS,     "1280x720 HD720 24p"));
            comboRes.Items.Add(new CResInfo(1280, 720,  16,9, 25.0 , MGPLAYOUTLib.eMGInterlace.eMC_NONE_FIELDS,     "1280x720 HD720 25p"));
            comboRes.Items.Add(new CResInfo(1280, 720,  16,9, 29.97, MGPLAYOUTLib.eMGInterlace.eMC_NONE_FIELDS, "1280x720 HD720 29.97p"));
            comboRes.Items.Add(new CResInfo(1280, 720,  16,9, 30.0 , MGPLAYOUTLib.eMGInterlace.eMC_NONE_FIELDS, "1280x720 HD720 30p"));
            comboRes.Items.Add(new CResInfo(1280, 720,  16,9, 50.0 , MGPLAYOUTLib.eMGInterlace.eMC_NONE_FIELDS, "1280x720 HD720 50p"));
            comboRes.Items.Add(new CResInfo(1280, 720,  16,9, 59.94, MGPLAYOUTLib.eMGInterlace.eMC_NONE_FIELDS, "1280x720 HD720 59.94p"));
            comboRes.Items.Add(new CResInfo(1280, 720,  16,9, 60.0 , MGPLAYOUTLib.eMGInterlace.eMC_NONE_FIELDS, "1280x720 HD720 60p"));
            comboRes.Items.Add(new CResInfo(1440, 1080, 16,9, 25.0 , MGPLAYOUTLib.eMGInterlace.eMC_UPPER_FIELD_FIRST, "1440x1080 HD1080 (HDV)"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 23.976, MGPLAYOUTLib.eMGInterlace.eMC_NONE_FIELDS, "1920x1080 HD1080 23.98p"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 24.0, MGPLAYOUTLib.eMGInterlace.eMC_NONE_FIELDS, "1920x1080 HD1080 24p"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 25.0, MGPLAYOUTLib.eMGInterlace.eMC_UPPER_FIELD_FIRST, "1920x1080 HD1080 50i"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 29.97, MGPLAYOUTLib.eMGInterlace.eMC_UPPER_FIELD_FIRST, "1920x1080 HD1080 59.94i"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 16, 9, 30.0, MGPLAYOUTLib.eMGInterlace.eMC_UPPER_FIELD_FIRST, "1920x1080 HD1080 60i"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 0, 0, 25.0, MGPLAYOUTLib.eMGInterlace.eMC_NONE_FIELDS, "1920x1080 HD1080 25p"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 0, 0, 50.0, MGPLAYOUTLib.eMGInterlace.eMC_NONE_FIELDS, "1920x1080 HD1080 50p"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 0, 0, 59.94, MGPLAYOUTLib.eMGInterlace.eMC_NONE_FIELDS, "1920x1080 HD1080 59.94p"));
            comboRes.Items.Add(new CResInfo(1920, 1080, 0, 0, 60.0, MGPLAYOUTLib.eMGInterlace.eMC_NONE_FIELDS, "1920x1080 HD1080 60p"));
            // Index 0 is the Auto entry, so index 5 selects "720x576 PAL 4:3". The
            // SelectionChanged this raises does nothing yet, because m_objPlayout is still null.
            comboRes.SelectedIndex = 5;

            // These strings are not files; buttonAddTag_Click passes the chosen text to AddFile as
            // if it were a file name.
            comboBoxTag.Items.Add("<END-LIST>");
            comboBoxTag.Items.Add("<STOP>");
            comboBoxTag.Items.Add("<STOP 5000>");
            comboBoxTag.Items.Add("<PAUSE>");
            comboBoxTag.Items.Add("<PAUSE 5000>");
            comboBoxTag.Items.Add("<PAUSE-LAST>");
            comboBoxTag.Items.Add("<PAUSE-LAST 5000>");
            comboBoxTag.Items.Add("<PLAY sublist-id>");
            comboBoxTag.Items.Add("<LOOP>");
            comboBoxTag.Items.Add("<LOOP 2>");
            comboBoxTag.Items.Add("<CG load='path to file'>");
            comboBoxTag.Items.Add("<CG display='item-id' param='' cg-time-show='5.0' cg-time-ramp='0.5'>");
            comboBoxTag.Items.Add("<BLACK>");
            comboBoxTag.Items.Add("<BLACK 3000>");
            comboBoxTag.Items.Add("<WHITE>");
            comboBoxTag.Items.Add("<WHITE 3000>");
            comboBoxTag.Items.Add("<RED>");
            comboBoxTag.Items.Add("<RED 3000>");
            comboBoxTag.Items.Add("<GREEN>");
            comboBoxTag.Items.Add("<GREEN 3000>");
            comboBoxTag.Items.Add("<BLUE>");
            comboBoxTag.Items.Add("<BLUE 3000>");
            // Index 3 preselects "<PAUSE>".
            comboBoxTag.SelectedIndex = 3;

            try
            {
                m_objPlayout    = new MGPLAYOUTLib.CoMGPlayoutClass();
            }
            catch( Exception err )
            {
                MessageBox.Show(this, "Can't create AlnoDex MG Playout object:\n" + err.ToString(),
                   "AlnoDex Playout WPF Demo");
                // Returning here leaves the character generator, output sink, device list, id and
                // preview all unset.
                return;
            }
            if (m_objPlayout != null)
            {
                MGPLAYOUTLib.IMGPreview preview = m_objPlayout as MGPLAYOUTLib.IMGPreview;
                preview.EnableVideo(0, 0);
                preview.EnableAudio(0, 0);
                // Sets the list to repeat all entries, with normal playing and playlist playout
                // modes.
                m_objPlayout.SetListMode(MGPLAYOUTLib.eMGListMode.eML_MODE_REPEAT_ALL);
                m_objPlayout.SetPlayingMode(MGPLAYOUTLib.eMGPlayingMode.eMP_MODE_NORMAL, 1);
                m_objPlayout.SetPlayoutMode(MGPLAYOUTLib.eMGPlayoutMode.eMP_MODE_PLAYLIST);
            }
            // Any failure here is swallowed, so the playout keeps working without the character
            // generator; if construction succeeded but AddFilter threw, m_objMLCharGen is non-null
            // yet unattached.
            try
            {
                m_objMLCharGen = new MLCHARGENLib.CoMLCharGenClass();
                m_objMLCharGen.UseExtraBuffer(0);
                m_objMLCharGen.EnableKeyingMode(1);

                m_objPlayout.AddFilter(MGPLAYOUTLib.eMGFilterType.eMGFT_INSERT_FILTER, m_objMLCharGen, "AlnoDex Character Generator");
            }
            catch (Exception err) { }


            // Applies the preselected PAL format before Init.
            SetOutputRes();

            if (m_objPlayout != null)
            {
                try
                {
                    Guid  gd;

                    gd = Guid.NewGuid();

                    // A fresh GUID makes the name unique per window, e.g. "PlayoutWPF-" followed
                    // by the GUID text.
                    id = string.Format("PlayoutWPF-{0}", gd.ToString());
                    m_objPlayout.Init(new object(), id);
                }
                catch (Exception err)
                {
                    MessageBox.Show(this, "Can't initialize AlnoDex MG Playout module:\n" + err.ToString(),
                       "AlnoDex MG Playout Demo");
                }
            }
            // Created whether or not the playout exists, then enumerated by FillOutputDevices.
            m_objDLCapture = new MGDECKLINKLib.CoDeckLinkSinkClass();
            mgDLObject = (MGDECKLINKLib.IMGObject)m_objDLCapture;

            FillOutputDevices();

            mediaElementPreview.Source = new Uri(string.Format("mlbridge://{0}", id));
            mediaElementPreview.Play();
        }

        /// <summary>
        /// Builds YUV video props from the selected CResInfo, with pillar boxing, plus fixed 48
        /// kHz, 16-bit, 2-channel audio. It then reads the accepted props back into m_vidProps. If
        /// a call throws, the error is shown and m_vidProps keeps its previous value.
        /// </summary>
        void    SetOutputRes()
        {
            if (comboRes.SelectedIndex < 0 || m_objPlayout == null)
                return;

            try
            {
                CResInfo  resInfo = (CResInfo)comboRes.SelectedItem;

                MGPLAYOUTLib.MG_VID_PROPS vidProps;

                vidProps = new MGPLAYOUTLib.MG_VID_PROPS();
                vidProps.fccType = MGPLAYOUTLib.eMGFCC.MGFCC_YUV;
                vidProps.nWidth = resInfo.m_nWidth;
                vidProps.nHeight = resInfo.m_nHeight;
                vidProps.nAspectX = resInfo.m_nAspectX;
                vidProps.nAspectY = resInfo.m_nAspectY;
                vidProps.dblRate = resInfo.m_dblFrameRate;
                vidProps.eInterlace = resInfo.m_eInterlace;
                vidProps.eKeepAspect = MGPLAYOUTLib.eMGKeepAspect.eMC_PILLAR_BOXING;

                MGPLAYOUTLib.MG_AUD_PROPS audProps;
                audProps = new MGPLAYOUTLib.MG_AUD_PROPS();
                audProps.nChannels = 2;
                audProps.nBitsPerSample = 16;
                audProps.nSamplesPerSec = 48000;

                m_objPlayout.SetOutputProps(ref vidProps, ref audProps);

                // Reading back rather than storing vidProps lets later timecodes use whatever rate
                // the playout actually accepted.
                m_objPlayout.GetOutputProps(out m_vidProps, out audProps);

            }
            catch (Exception err )
            {
                MessageBox.Show(this, "Can't change output resolution for MG Playout Object.:\n" + err.ToString(),
                   "AlnoDex Playout WPF Demo");
            }

        }

        /// <summary>
        /// Rebuilds everything that depends on the output format. It stops and detaches the
        /// preview, closes the output sink, and applies the new props. It then restarts output only
        /// if it was enabled and devices exist, and finally reconnects the preview.
        /// </summary>
        private void comboRes_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if (m_objPlayout != null && mediaElementPreview != null)
            {
                mediaElementPreview.Stop();
                mediaElementPreview.Source = null;

                bool bOutput;
                CDeviceInfo devInfo = new CDeviceInfo(0, "", 0, "");

                // Read before CloseCapture so the output can be restarted afterwards.
                bOutput = checkOutput.IsChecked.Value;
                if (comboOutputDevice.Items.Count != 0)
                {
                    devInfo = (CDeviceInfo)comboOutputDevice.SelectedItem;
                    // Closes the sink only when there are devices, which is the only case where it
                    // can have been started.
                    CloseCapture();
                }
                
                SetOutputRes();

                if (bOutput && comboOutputDevice.Items.Count != 0)
                    checkOutput_Checked(checkOutput, new RoutedEventArgs());

                mediaElementPreview.Source = new Uri(string.Format("mlbridge://{0}", id));
                mediaElementPreview.Play();
            }
        }

        /// <summary>
        /// Any exception from Close is swallowed, so calling this when nothing is open does not
        /// interrupt the resolution change.
        /// </summary>
        void CloseCapture()
        {

            if (m_objDLCapture != null)
            {
                try
                {
                    MGDECKLINKLib.IMGObject mg = (MGDECKLINKLib.IMGObject)m_objDLCapture;
                    mg.Close();
                }
                catch (Exception err) { }
            }
        }
        private void buttontAdd_Click(object sender, RoutedEventArgs e)
        {
            Microsoft.Win32.OpenFileDialog openFileDialog = new Microsoft.Win32.OpenFileDialog();
            openFileDialog.Multiselect = true;
            // Each pipe-separated pair is a label and a semicolon-separated pattern list; the
            // first group also accepts .ml-live, .ml-tse and .mpl.
            openFileDialog.Filter = "Media Files (*.avi,*.mxf,*.asf,*.wmv.*.mov,*,swf,*.mpg,*.mpeg,*.ts,*.dv,*.vob,*.bmp,*.jpg,*.tga)|*.ml-live;*.ml-tse;*.mpl;*.vob;*.mxf;*.swf;*.avi;*.asf;*.wmv;*.mov;*.mpg;*.mpeg;*.ts;*.dv;*.bmp;*.jpg;*.tga;;*.mp4;*.m4v;*.mts;*.m2v;*.m2t;*.m2ts" +
               "|Audio Files (*.mp3,*.wav,*.wma,*.aiff,*.aif)|*.mp3;*.wav;*.wma;*.aiff;*.aif" +
               "|Playlist Files (*.mlp)|*.mlp" +
               "|Live Sources (*.ml-live)|*.ml-live" +
               "|Filter Graph (*.grf)|*.grf" +
               "|All Files|*.*";


            if (openFileDialog.ShowDialog(this) != true)
                return;

            if (m_objPlayout == null)
            {
                return;
            }
            // Files are added in the order the dialog returns them, so each gets the next playout
            // index.
            for (int i = 0; i < openFileDialog.FileNames.Length; i++)
            {
                AddFile(openFileDialog.FileNames[i]);
            }


        }
        /// <summary>
        /// Adds one entry to the playout, then gathers what the list row shows: short name, state,
        /// in/out/start/duration timecodes, full path and format text. A negative tag from AddFile
        /// means the playout rejected the entry and no row is added. If any query throws, the row
        /// is still added with default values (zeros and empty strings).
        /// </summary>
        void AddFile(string fileName)
        {
            int nTag = 0;
            string sFileName = string.Empty;
            string fullPath = string.Empty;
            string state = string.Empty;

            double dblIn = 0;
            double dblOut = 0;
            double dblDuration = 0;
            double fileStartTime = 0;

            MGPLAYOUTLib.MG_VID_PROPS initialVideoProps = new MGPLAYOUTLib.MG_VID_PROPS();
            MGPLAYOUTLib.MG_VID_PROPS currentVideoProps = new MGPLAYOUTLib.MG_VID_PROPS();
            MGPLAYOUTLib.MG_AUD_PROPS initialAudioProps = new MGPLAYOUTLib.MG_AUD_PROPS();

            m_objPlayout.AddFile(fileName, out nTag);

            if (0 > nTag)
                return;

            // Get the file name from full path
            int pos = fileName.LastIndexOf('\\');
            // With "C:\clips\a.mp4", pos is 8 and the length is 14 − 8 − 1 = 5, giving "a.mp4".
            // With no backslash (URLs, tags) pos is −1 and the whole string is kept.
            sFileName = fileName.Substring(pos + 1, fileName.Length - pos - 1);

            try
            {

                m_objPlayout.GetFileName(nTag, out fullPath);
                lock (m_csSeeking)
                {
                    // Makes the playout's in/out and props queries apply to this entry;
                    // buttonPlay_Click resets the target with SetTargetFile(-1).
                    m_objPlayout.SetTargetFile(nTag);

                    int nInOutType = 0;
                    m_objPlayout.GetInOut(ref dblIn, ref dblOut , ref dblDuration, ref nInOutType);
                    m_objPlayout.GetFileStartTime(nTag, ref fileStartTime);

                    m_objPlayout.GetInitialProps(ref initialVideoProps, ref initialAudioProps, ref currentVideoProps);
                    m_objPlayout.GetFileProps(nTag, "state", ref state);
                }
            }
            catch (Exception err)
            {
            }

            string formatInfo;

            formatInfo = initialVideoProps.nWidth.ToString() + "x" + initialVideoProps.nHeight.ToString() + "@" + initialVideoProps.dblRate.ToString("N2");

            if (initialVideoProps.eInterlace == MGPLAYOUTLib.eMGInterlace.eMC_NONE_FIELDS)
                formatInfo += "p";
            else if (initialVideoProps.eInterlace == MGPLAYOUTLib.eMGInterlace.eMC_UPPER_FIELD_FIRST)
                formatInfo += "i (PAL)";
            else if (initialVideoProps.eInterlace == MGPLAYOUTLib.eMGInterlace.eMC_LOWER_FIELD_FIRST)
                formatInfo += "i (NTSC)";

            if (initialVideoProps.nAspectX != 0 && initialVideoProps.nAspectY != 0)
                formatInfo += " " + initialVideoProps.nAspectX.ToString() + ":" + initialVideoProps.nAspectY.ToString();

            string audioInfo;
            // 48000 samples per second, 2 channels and 16 bits give "48.00 KHz 2 Ch 16 Bit".
            audioInfo = (initialAudioProps.nSamplesPerSec / 1000.0).ToString("N2") + " KHz " +
                       initialAudioProps.nChannels + " Ch " +
                       initialAudioProps.nBitsPerSample + " Bit";
            if (initialAudioProps.nChannels <= 0)
                audioInfo = "No Audio";

            string strOut;
            strOut = DBL2String(dblOut);

            // When dblOut is before dblIn, dblDuration is shown in parentheses instead. When the two are
            // equal, the value is shown as "N.A.".
            if (dblOut < dblIn)
            {
                strOut = "(" + DBL2String(dblDuration) + ")";
            }
            else if (dblOut == dblIn)
                strOut = "N.A.";

            {
                // nTag becomes the row's Tag, which the remove, reset and double-click handlers
                // pass back to the playout.
                MediaFile m = new MediaFile(sFileName,
                    state,
                    DBL2String(dblIn),
                    DBL2String(dblOut),
                    DBL2String(fileStartTime),
                    DBL2String(dblDuration),
                    fullPath,
                    string.Format("{0} -- {1}", formatInfo, audioInfo),
                    nTag);

                listFiles.Items.Add(m);

            }
        }

        /// <summary>
        /// Converts seconds to "hh:mm:ss:ff", with frames counted at the output rate in m_vidProps,
        /// or 0.04 s per frame (25 fps) when no rate is known. Negative input yields "-1". Example
        /// at 25 fps: 3725.6 gives whole seconds 3725 and 0.6/0.04 = 15 frames, i.e. hours 1,
        /// minutes 125/60 = 2, seconds 5, so "01:02:05:15".
        /// </summary>
        string DBL2String(double dblValue)
        {
            if (dblValue < 0)
                return "-1";

            Int64 iValue = (Int64)dblValue;

            double dblFrameTime = m_vidProps.dblRate > 0 ? 1.0 / m_vidProps.dblRate : 0.04;

            // Math.Round uses banker's rounding, so an exact half-frame rounds to the even frame
            // count. A fraction that rounds up to a whole second carries into the seconds.
            Int64 nFrames = (Int64)(Math.Round((dblValue - iValue) / dblFrameTime));
            // At 25 fps, 10.99 gives round(0.99/0.04) = round(24.75) = 25 frames, which reaches
            // the 25-frame limit and becomes 11 seconds and 0 frames. At 29.97 the limit is
            // round(29.97) = 30.
            if (nFrames >= Math.Round(1.0 / dblFrameTime))
            {
                iValue++;
                nFrames = 0;
            }

            Int64 nHours = iValue / 3600;
            Int64 nMinutes = ((iValue % 3600) / 60);
            Int64 nSecs = (iValue % 60);

            return nHours.ToString("00") + ":" + nMinutes.ToString("00") + ":" + nSecs.ToString("00") + ":" + nFrames.ToString("00");
        }

        /// <summary>
        /// Removes the selected entries from the playout, then from the list, then renumbers Tags
        /// to match the new positions.
        /// </summary>
        private void buttonRemove_Click(object sender, RoutedEventArgs e)
        {
            if (listFiles.SelectedItems.Count > 0 && m_objPlayout != null)
            {
                // Removing the highest Tag first means no earlier removal comes before a later
                // index, so each remaining Tag still names the entry it was given for, even when
                // later entries shift down.
                foreach (MediaFile m in listFiles.SelectedItems.Cast<MediaFile>().OrderByDescending(x => x.Tag).ToList())
                {
                    int nTag = m.Tag;
                    m_objPlayout.RemoveFile(nTag);
                }

                // Each Remove also drops the item from SelectedItems, so walking from the end
                // keeps index i − 1 valid.
                for (int i = listFiles.SelectedItems.Count; i > 0; i--)
                {
                    listFiles.Items.Remove(listFiles.SelectedItems[i - 1]);
                }
                UpdateTags();
            }
        }
        /// <summary>
        /// Restores the rule that a row's Tag equals its list position, which is the index the
        /// playout calls receive.
        /// </summary>
        void UpdateTags()
        {
            if (listFiles.Items.Count != 0)
                for (int i = 0; i < listFiles.Items.Count; i++)
                    ((MediaFile)listFiles.Items[i]).Tag = i;

        }
        private void buttonResetAll_Click(object sender, RoutedEventArgs e)
        {

            int count = listFiles.Items.Count;
            if (count > 0 && m_objPlayout != null)
            {
                // Removes from the last index down, so no earlier removal can shift the entries
                // still to be removed.
                for (int i = count; i > 0; i--)
                {
                    MediaFile m = (MediaFile)listFiles.Items[i - 1];
                    int nTag = m.Tag;
                    m_objPlayout.RemoveFile(nTag);
                }


                // The list ends empty, so no renumbering is needed.
                listFiles.Items.Clear();
            }


        }

        private void button4_Click(object sender, RoutedEventArgs e)
        {
            // The typed text goes straight to AddFile as a file name, so a URL is accepted as it
            // stands.
            if (comboBoxURL.Text != string.Empty && m_objPlayout != null)
                AddFile(comboBoxURL.Text);
        }

        /// <summary>
        /// Wraps the text in angle brackets where missing, so "PAUSE 5000" is added as "&lt;PAUSE
        /// 5000&gt;". Both checks look at the original text, so each bracket is added at most once.
        /// </summary>
        private void buttonAddTag_Click(object sender, RoutedEventArgs e)
        {
            if (comboBoxTag.Text != "" && m_objPlayout != null)
            {
                string s = comboBoxTag.Text;
                if (comboBoxTag.Text.Substring(0, 1) != "<")
                    s = "<" + s;
                if (comboBoxTag.Text.Substring(comboBoxTag.Text.Length - 1, 1) != ">")
                    s += ">";
                AddFile(s);
            }
        }

        private void buttonPlay_Click(object sender, RoutedEventArgs e)
        {
            //
            //  Start playing
            //
            try
            {
               
                // Clears the per-file target left by AddFile before playback is started.
                m_objPlayout.SetTargetFile(-1);

                long pos = 0;
                m_objPlayout.GetCurrentPosition(out pos);
                long dur = 0;
                m_objPlayout.GetDuration(out dur);
               
                // When the position has reached the duration, playback restarts from the first
                // entry.
                if (pos>=dur)
                {
                    m_objPlayout.SetPlayedFile(0);
                }
                
                m_objPlayout.Start(0);

                buttonPause.Content = "Pause";
            }
            catch (Exception err)
            {
                MessageBox.Show(this, "Can't start playing:\n" + err.ToString(),
                   "AlnoDex Playout WPF Demo");
            }
        }

        /// <summary>
        /// Toggles on the playout's reported state rather than the button text. Start(1) is the
        /// call used here to resume, while buttonPlay and the double-click handler use Start(0).
        /// </summary>
        private void buttonPause_Click(object sender, RoutedEventArgs e)
        {

            try
            {
                MGPLAYOUTLib.MGO_INFO objInfo;
                m_objPlayout.GetInfo(out objInfo);

                if (objInfo.eState == MGPLAYOUTLib.eMGState.eMS_STATE_PAUSED)
                {
                    m_objPlayout.Start(1);
                    buttonPause.Content = "Pause";
                }
                else
                {
                    m_objPlayout.Pause();

                    buttonPause.Content = "Continue";
                }
            }
            catch (Exception err)
            {
                MessageBox.Show(this, "Can't pause playing:\n" + err.ToString(),
                   "AlnoDex Playout WPF Demo");
            }

        }

        private void buttonStop_Click(object sender, RoutedEventArgs e)
        {

            try
            {
                m_objPlayout.Stop();
                // Resets the label so the next Pause click reads correctly.
                buttonPause.Content = "Pause";


            }
            catch (Exception err)
            {
                MessageBox.Show(this, "Can't stop playing:\n" + err.ToString(),
                   "AlnoDex Playout WPF Demo");
            }
        }


        /// <summary>
        /// Sets only the preview MediaElement's volume; the playout's own audio output is not
        /// touched.
        /// </summary>
        private void checkBoxAudio_Checked(object sender, RoutedEventArgs e)
        {
            if (m_objPlayout != null && mediaElementPreview != null)
                mediaElementPreview.Volume = 0.5;
        }

        private void checkBoxAudio_Unchecked(object sender, RoutedEventArgs e)
        {
            if (m_objPlayout != null && mediaElementPreview != null)
                mediaElementPreview.Volume = 0.0;
        }

        /// <summary>
        /// Reconnects only when the preview is detached, so an already running preview is not
        /// restarted.
        /// </summary>
        private void checkBoxVideo_Checked(object sender, RoutedEventArgs e)
        {
            if (m_objPlayout != null && mediaElementPreview != null &&
                mediaElementPreview.Source == null)
            {
                mediaElementPreview.Source = new Uri(string.Format("mlbridge://{0}", id));
                mediaElementPreview.Play();
            }
        }

        /// <summary>
        /// Detaching the source stops the bridge preview until the box is checked again.
        /// </summary>
        private void checkBoxVideo_Unchecked(object sender, RoutedEventArgs e)
        {
            if (m_objPlayout != null && mediaElementPreview != null)
            {
                mediaElementPreview.Stop();
                mediaElementPreview.Source = null;
            }
        }

        private void buttonCGPropPage_Click(object sender, RoutedEventArgs e)
        {
            if (m_objMLCharGen != null)
                m_objMLCharGen.ShowPropertiesPage(0);
        }

        /// <summary>
        /// Jumps to the first selected row's entry. Playback is started only when the playout is
        /// neither running nor paused, so a paused playout stays paused on the new entry. Errors
        /// are ignored.
        /// </summary>
        private void listFiles_MouseDoubleClick(object sender, MouseButtonEventArgs e)
        {
            if( listFiles.SelectedItems.Count > 0)
            {
                try
                {

                    m_objPlayout.SetPlayedFile(((MediaFile)listFiles.SelectedItems[0]).Tag);
                    MGPLAYOUTLib.MGO_INFO objInfo;
                    m_objPlayout.GetInfo(out objInfo);


                    if (objInfo.eState != MGPLAYOUTLib.eMGState.eMS_STATE_RUNNING &&
                        objInfo.eState != MGPLAYOUTLib.eMGState.eMS_STATE_PAUSED)
                    {
                        m_objPlayout.Start(0);
                    }
                }
                catch (Exception err)
                { }
            }
        }
        /// <summary>
        /// Adds one combo entry per (device, line) pair, labelled "device [line]". SetDevice is
        /// called for each device so that its line count and names can be read, which leaves the
        /// sink set to the last device listed. The selection is reset to the first entry after each
        /// device.
        /// </summary>
        void FillOutputDevices()
        {
            string sDevice = null;
            string sLine = null;

            comboOutputDevice.Items.Clear();
            int nDevices = 0;

            m_objDLCapture.GetAvailableDeviceCount(ref nDevices, MGDECKLINKLib.eMGDeviceType.eMGD_OUTPUT);
            for (int nDevice = 0; nDevice < nDevices; nDevice++)
            {
                m_objDLCapture.GetDeviceName(nDevice, ref sDevice, MGDECKLINKLib.eMGDeviceType.eMGD_OUTPUT);

                int nMaxLines = 0;
                int nLine = 0;

                m_objDLCapture.SetDevice(sDevice, MGDECKLINKLib.eMGDeviceType.eMGD_OUTPUT);
                m_objDLCapture.GetLinesCount(ref nMaxLines, MGDECKLINKLib.eMGDeviceType.eMGD_OUTPUT);

                for (nLine = 0; nLine < nMaxLines; nLine++)
                {
                    m_objDLCapture.GetLineName(nLine, ref sLine, MGDECKLINKLib.eMGDeviceType.eMGD_OUTPUT);
                    comboOutputDevice.Items.Add(
                        new CDeviceInfo(
                                (int)MGDECKLINKLib.eMGDeviceType.eMGD_OUTPUT,
                                sDevice,
                                nLine,
                                sDevice + " [" + sLine + "]"));
                }
                if (comboOutputDevice.Items.Count > 0)
                    comboOutputDevice.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Attaches the sink to the playout on the selected device and line. It closes any previous
        /// session first, then sets device and line, initialises it on m_objPlayout and starts it.
        /// With no devices listed, devInfo is null and the resulting exception is reported in the
        /// message box.
        /// </summary>
        private void checkOutput_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                CDeviceInfo devInfo = (CDeviceInfo)comboOutputDevice.SelectedItem;
                // Every entry made by FillOutputDevices carries the output type, so this passes
                // for any listed line.
                if (devInfo.m_nType == (int)MGDECKLINKLib.eMGDeviceType.eMGD_OUTPUT && m_objPlayout != null)
                {
                    // Close errors are ignored so that a sink that was never opened does not block
                    // the new Init.
                    try { mgDLObject.Close(); }
                    catch (Exception err) { }
                    m_objDLCapture.SetDevice(devInfo.m_sDevice, MGDECKLINKLib.eMGDeviceType.eMGD_OUTPUT);
                    m_objDLCapture.SetLine(devInfo.m_nOutput, MGDECKLINKLib.eMGDeviceType.eMGD_OUTPUT);

                    mgDLObject.Init(m_objPlayout, "MG DeckLink Sink");
                    mgDLObject.Start(1);
                }

            }
            catch (Exception err)
            {
                MessageBox.Show(this, "Error occured during output " + err.Message);
                return;

            }
        }

        /// <summary>
        /// Unlike CloseCapture, this reports a Close failure to the user.
        /// </summary>
        private void checkOutput_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                mgDLObject.Close();
            }
            catch (Exception err)
            {
                MessageBox.Show(this, "Error occured during output " + err.Message);
                return;

            }
        }
    }
}

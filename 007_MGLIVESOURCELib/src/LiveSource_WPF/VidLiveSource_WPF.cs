using System;
using System.Windows;
using MGDECKLINKLib;
using MGLIVESOURCELib;
using System.Runtime.InteropServices;

namespace LiveSource_WPF
{
    /// <summary>
    /// Device information
    /// </summary>
    public class CDeviceInfo
    {
        /// <summary>
        /// Device Type
        /// </summary>
        public int m_nType;
        /// <summary>
        /// Device name
        /// </summary>
        public string m_sDevice;
        /// <summary>
        /// Line
        /// </summary>
        public int m_nOutput;
        /// <summary>
        /// Label to be shown
        /// </summary>
        public string m_strName;

        /// <summary>
        /// Default constructor
        /// </summary>
        /// <param name="_nType">Device Type</param>
        /// <param name="_sDevice">Device name</param>
        /// <param name="_nOutput">Line</param>
        /// <param name="_strName">Label to be shown</param>
        public CDeviceInfo(int _nType, string _sDevice, int _nOutput, string _strName)
        {
            m_nType = _nType;
            m_sDevice = _sDevice;
            m_nOutput = _nOutput;
            m_strName = _strName;
        }

        /// <summary>
        /// Output string when needed
        /// </summary>
        /// <returns>Output string</returns>
        public override string ToString()
        {
            // The combo box shows items through ToString, so the label is what the user sees.
            return m_strName;
        }
    }

    /// <summary>
    /// Interaction logic for MainWindow.xaml
    /// </summary>
    public partial class MainWindow : Window
    {
        /// <summary>
        /// MGLiveSource instance
        /// </summary>
        private CoMGLiveSource          mGLiveSource;
        /// <summary>
        /// Interface representing MGLiveSource
        /// </summary>
        private IMGLiveSource           iLiveSource;
        /// <summary>
        /// Interface representing MGLiveSource
        /// </summary>
        private IMGPreview              iPreview;
        /// <summary>
        /// MGDeckLink instance
        /// </summary>
        private CoDeckLinkSink          mGDeckLinkSink;
        /// <summary>
        /// Interface representing MGDeckLink
        /// </summary>
        private MGDECKLINKLib.IMGObject iDeckLinkSink;
        /// <summary>
        /// Character Generator
        /// </summary>
        private MLCHARGENLib.CoMLCharGen       m_objMLCharGen;
        /// <summary>
        /// GUID
        /// </summary>
        private string id;


        /// <summary>
        /// Usual constructor for every window
        /// </summary>
        public MainWindow()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Procedure called when application window loaded
        /// </summary>
        /// <param name="sender">Sender of the event - the window</param>
        /// <param name="e">Event</param>
        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            // Get live source
            mGLiveSource = new CoMGLiveSource();
            // Query interface
            iLiveSource = mGLiveSource as MGLIVESOURCELib.IMGLiveSource;
            iPreview = mGLiveSource as MGLIVESOURCELib.IMGPreview;

            // Get DeckLink sink
            mGDeckLinkSink = new CoDeckLinkSink();
            // Query interface
            iDeckLinkSink = mGDeckLinkSink as MGDECKLINKLib.IMGObject;

            // Make sure we don't render preview and enable aspect correction
            iPreview.EnableVideo(0, 0);
            // The source's own video and audio preview is switched off here. The MediaElement
            // bridge below is then the only preview path, and aspect correction stays on for its
            // output.
            iPreview.EnableAudio(0, 0);
            iPreview.KeepAspect(0, 1);

            // Get character generatror
            try
            {
                // If the character generator cannot be created or added, the exception is
                // swallowed and m_objMLCharGen may stay null. Capture then runs without the
                // overlay, and the properties button checks for null.
                m_objMLCharGen = new MLCHARGENLib.CoMLCharGen();
                // Activates character generator for use with MGLiveSource
                m_objMLCharGen.UseExtraBuffer(0);
                // Set character generator
                (mGLiveSource as MGLIVESOURCELib.IMGPlugins).AddFilter(MGLIVESOURCELib.eMGFilterType.eMGFT_Video, m_objMLCharGen, "AlnoDex Character Generator");

            }
            catch { }

            // Initialize device lists in combo boxes
            FillVideoDevicesList();
            FillAudioDevicesList();

            FillOutputDevices();
        }

        /// <summary>
        /// Get available DeckLink outputs
        /// </summary>
        private void FillOutputDevices()
        {
            comboOutputDevice.Items.Clear();

            // Receives the number of output devices. If it is 0, the list stays empty and no
            // selection is made.
            int m_nDevCount = 0;
            mGDeckLinkSink.GetAvailableDeviceCount(out m_nDevCount, MGDECKLINKLib.eMGDeviceType.eMGDT_DeckLink);

            for (int i = 0; i < m_nDevCount; ++i)
            {
                string sDeviceName;
                mGDeckLinkSink.GetDeviceName(i, out sDeviceName, MGDECKLINKLib.eMGDeviceType.eMGDT_DeckLink);
                int nLines;
                // Select device
                mGDeckLinkSink.SetDevice(sDeviceName, MGDECKLINKLib.eMGDeviceType.eMGDT_DeckLink);
                // Get linese count
                mGDeckLinkSink.GetLinesCount( out nLines, MGDECKLINKLib.eMGDeviceType.eMGDT_DeckLink);
                // Get output lines names
                for (int j = 0; j < nLines; ++j)
                {
                    string sLineName;
                    // Get line name
                    mGDeckLinkSink.GetLineName(j, out sLineName, MGDECKLINKLib.eMGDeviceType.eMGDT_DeckLink);
                    // Add device line information 
                    comboOutputDevice.Items.Add( new CDeviceInfo(((int)MGDECKLINKLib.eMGDeviceType.eMGDT_DeckLink), sDeviceName, j, sDeviceName + " [" + sLineName + "]" ) );
                }

                // This check runs after each device is listed, and each time it selects index 0,
                // the first line of the first device.
                if (comboOutputDevice.Items.Count > 0)
                    comboOutputDevice.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Get list of available cpture devices
        /// </summary>
        private void FillVideoDevicesList()
        {
            // Get number of available devices
            int nDevCount = 0;
            iLiveSource.GetAvailableDeviceCount(out nDevCount, MGLIVESOURCELib.eMGDeviceType.eMGDT_Video);
            // Fill all available devices
            for (int i = 0; i < nDevCount; ++i)
            {
                string sDevice;
                iLiveSource.GetDeviceName(i, out sDevice, MGLIVESOURCELib.eMGDeviceType.eMGDT_Video);
                comboVidDevice.Items.Add(sDevice);
            }

            // Check if device count > 0
            if (comboVidDevice.Items.Count == 0)
                MessageBox.Show("No video capture device available", "MGLiveSource Broadcasting Demo" );
            else
            {
                // Get current device, just in case it is already open
                string sCurDeviceName;
                iLiveSource.GetDevice(out sCurDeviceName, MGLIVESOURCELib.eMGDeviceType.eMGDT_Video);
                // Get index;
                int nIndex = comboVidDevice.Items.IndexOf(sCurDeviceName);
                if (nIndex >= 0)
                    comboVidDevice.SelectedIndex = nIndex;
                else
                    comboVidDevice.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Get list of available audio devices
        /// </summary>
        private void FillAudioDevicesList()
        {
            comboAudDevice.Items.Clear();
            // Get number of available devices
            int nDevCount = 0;
            iLiveSource.GetAvailableDeviceCount(out nDevCount, MGLIVESOURCELib.eMGDeviceType.eMGDT_Audio);
            // Fill available audio devices
            for (int i = 0; i < nDevCount; ++i)
            {
                string sDevice;
                iLiveSource.GetDeviceName(i, out sDevice, MGLIVESOURCELib.eMGDeviceType.eMGDT_Audio);
                comboAudDevice.Items.Add(sDevice);
            }

            // Check if device count > 0
            if (comboAudDevice.Items.Count == 0)
                MessageBox.Show("No audio capture device available", "MGLiveSource Broadcasting Demo" );
            else
            {
                // Get current device
                string sCurDeviceName;
                iLiveSource.GetDevice(out sCurDeviceName, MGLIVESOURCELib.eMGDeviceType.eMGDT_Audio);
                int nIndex = comboAudDevice.Items.IndexOf(sCurDeviceName);
                if (nIndex >= 0)
                    comboAudDevice.SelectedIndex = nIndex;
                else
                    comboAudDevice.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Updates the list of available input lines
        /// </summary>
        private void getInputLines()
        {
            comboInputLine.Items.Clear();
            int nLines = 0;
            try
            {
                // Query device for line count
                iLiveSource.GetLinesCount(out nLines, MGLIVESOURCELib.eMGDeviceType.eMGDT_Video);
                for (int i = 0; i < nLines; ++i)
                {
                    string sLine;
                    // Get line info
                    iLiveSource.GetLineName(i, out sLine, MGLIVESOURCELib.eMGDeviceType.eMGDT_Video);
                    comboInputLine.Items.Add(sLine);
                }

                // Get current line
                if (comboInputLine.Items.Count > 0)
                {
                    int nIndex = 0;
                    iLiveSource.GetLine(out nIndex, MGLIVESOURCELib.eMGDeviceType.eMGDT_Video);
                    // The line index returned by the device is used directly as the combo index.
                    // This holds only while the list is filled in the device's own line order,
                    // starting at 0.
                    comboInputLine.SelectedIndex = nIndex;
                }
            }
            catch { }
        }

        /// <summary>
        /// Updates the list of available video formats
        /// </summary>
        private void getVideoFormats()
        {
            comboVidFormat.Items.Clear();
            try
            {
                int nFormats = 0;
                // Query device for amount of available formats
                iLiveSource.GetFormatCount(out nFormats, MGLIVESOURCELib.eMGDeviceType.eMGDT_Video);
                // Get anddisplay all formats
                for (int i = 0; i < nFormats; ++i)
                {
                    string sFormat;
                    iLiveSource.GetFormatName(i, out sFormat, MGLIVESOURCELib.eMGDeviceType.eMGDT_Video);
                    comboVidFormat.Items.Add(sFormat);
                }
                // Select current format
                if (comboVidFormat.Items.Count > 0)
                {
                    int nCurrentFormatIndex = 0;
                    string strCurrentFormat;
                    iLiveSource.GetFormat(out nCurrentFormatIndex, out strCurrentFormat, MGLIVESOURCELib.eMGDeviceType.eMGDT_Video);
                    // The current format is matched by name, not by the index GetFormat returns.
                    // If the name is not found, the first format is selected.
                    int nIndex = comboVidFormat.Items.IndexOf(strCurrentFormat);
                    if (nIndex >= 0)
                        comboVidFormat.SelectedIndex = nIndex;
                    else
                        comboVidFormat.SelectedIndex = 0;
                }
            }
            catch { }
        }

        /// <summary>
        /// Updates the list of available audio formats
        /// </summary>
        private void getAudioFormats()
        {
            comboAudFormat.Items.Clear();
            // Get available formats
            try
            {
                int nFormats = 0;

                iLiveSource.GetFormatCount(out nFormats, MGLIVESOURCELib.eMGDeviceType.eMGDT_Audio);
                for (int i = 0; i < nFormats; ++i)
                {
                    string sFormat;
                    iLiveSource.GetFormatName(i, out sFormat, MGLIVESOURCELib.eMGDeviceType.eMGDT_Audio);
                    comboAudFormat.Items.Add(sFormat);
                }
                if (comboAudFormat.Items.Count > 0)
                {
                    int nCurrentFormatIndex = 0;
                    string strCurrentFormat;
                    iLiveSource.GetFormat(out nCurrentFormatIndex, out strCurrentFormat, MGLIVESOURCELib.eMGDeviceType.eMGDT_Audio);
                    int nIndex = comboAudFormat.Items.IndexOf(strCurrentFormat);
                    if (nIndex >= 0)
                        comboAudFormat.SelectedIndex = nIndex;
                    else
                        comboAudFormat.SelectedIndex = 0;

                }
            }
            catch { }
        }

        // Event handler for videodevice combobox
        private void comboVidDevice_SelectionChanged(object sender, System.Windows.Controls.SelectionChangedEventArgs e)
        {
            // Set devices and query formats, if possible
            try
            {
                // SelectionChanged also fires when FillVideoDevicesList sets SelectedIndex during
                // loading. That is what fills the format and input line lists at startup.
                iLiveSource.SetDevice(comboVidDevice.SelectedItem.ToString(), MGLIVESOURCELib.eMGDeviceType.eMGDT_Video);
                // Update available video format list
                getVideoFormats();
                // Update available input lines
                getInputLines();
            }
            catch (Exception ex)
            {
                MessageBox.Show("Failed to set selected video device: " + ex.Message);
            }
        }

        // Event handler for audiodevice combobox
        private void comboAudDevice_SelectionChanged(object sender, System.Windows.Controls.SelectionChangedEventArgs e)
        {
            // Set new audio device
            try
            {
                iLiveSource.SetDevice(comboAudDevice.SelectedItem.ToString(), MGLIVESOURCELib.eMGDeviceType.eMGDT_Audio);
                // Update list of available audio formats
                getAudioFormats();
            }
            catch (Exception ex)
            {
                MessageBox.Show("Failed to set selected audio device: " + ex.Message);
            }
        }

        // Start live source
        private void buttonStartLiveSource_Click(object sender, RoutedEventArgs e)
        {
            // stop old one
            mGLiveSource.Close();
            
            // Set video device
            try
            {
                iLiveSource.SetDevice(comboVidDevice.SelectedItem.ToString(), MGLIVESOURCELib.eMGDeviceType.eMGDT_Video);
                // A format or line is set only when the device reported at least one. Otherwise
                // the device's current setting is kept.
                if (comboVidFormat.Items.Count > 0)
                    iLiveSource.SetFormat(comboVidFormat.SelectedIndex, MGLIVESOURCELib.eMGDeviceType.eMGDT_Video);
                if(comboInputLine.Items.Count > 0)
                    iLiveSource.SetLine(comboInputLine.SelectedIndex, MGLIVESOURCELib.eMGDeviceType.eMGDT_Video);
            
                // The input group is locked only after the video device, format and line were all
                // accepted. A failure leaves the controls editable, and the method returns before
                // Init.
                groupBox1.IsEnabled = false;
                buttonStopLiveSource.IsEnabled = true;
            }
            catch (Exception ex)
            {
                MessageBox.Show("Failed to set selected video device: " + ex.Message);
                return;
            }
            
            // Set audio device
            try
            {
                // Audio is optional. With no audio device selected, the source is started with
                // video only.
                if (comboAudDevice.SelectedIndex >= 0)
                {
                    iLiveSource.SetDevice(comboAudDevice.SelectedItem.ToString(), MGLIVESOURCELib.eMGDeviceType.eMGDT_Audio);
                    if (comboAudFormat.Items.Count > 0)
                        iLiveSource.SetFormat(comboAudFormat.SelectedIndex, MGLIVESOURCELib.eMGDeviceType.eMGDT_Audio);
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Failed to set selected audio device: " + ex.Message);
                return;
            }

            // Init live source
            object  Owner = new object();
            // A new GUID on every Start gives each session its own id. A restarted source never
            // reuses the name the previous preview was bound to.
            id = string.Format("MGLiveSource-{0}", Guid.NewGuid().ToString());
            // The id passed to Init is the same string the preview Uri is built from below.
            // MediaElement reaches this live source only through that name, so both must use the
            // same id.
            mGLiveSource.Init(Owner, id);
            
            // Start output
            mGLiveSource.Start(0);

            // Get Properties
            MGLIVESOURCELib.MG_VID_PROPS vp = new MGLIVESOURCELib.MG_VID_PROPS();
            MGLIVESOURCELib.MG_AUD_PROPS ap = new MGLIVESOURCELib.MG_AUD_PROPS();
            // The video and audio properties of the started output are read here.
            mGLiveSource.GetOutputProps(out vp, out ap);

            // Create preview path
            mediaElementPreview.Source = new Uri(String.Format("mlbridge://{0}", id));
            mediaElementPreview.Play();
            
        }

        // Stop live source
        private void buttonStopLiveSource_Click(object sender, RoutedEventArgs e)
        {
            mediaElementPreview.Stop();
            mediaElementPreview.Source = null;
            mGLiveSource.Close();
            // The output sink is closed along with the source because it is fed from this live
            // source.
            iDeckLinkSink.Close();
            groupBox1.IsEnabled = true;
            buttonStopLiveSource.IsEnabled = false;
        }

        // Start: Decklink rendering
        private void buttonStartOutputToDL_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Get current decklink device information
                CDeviceInfo devInfo = ((CDeviceInfo)(comboOutputDevice.SelectedItem));

                // Decklink device available?
                if (devInfo.m_nType == (int)MGDECKLINKLib.eMGDeviceType.eMGDT_DeckLink)
                {
                    try
                    {
                        // To be safe: stop sink
                        iDeckLinkSink.Close();
                    }
                    catch (Exception)
                    { }

                    // Set device
                    mGDeckLinkSink.SetDevice(devInfo.m_sDevice, MGDECKLINKLib.eMGDeviceType.eMGDT_DeckLink);
                    // The line index stored in CDeviceInfo selects the output connector on the
                    // chosen device.
                    mGDeckLinkSink.SetLine(devInfo.m_nOutput, MGDECKLINKLib.eMGDeviceType.eMGDT_DeckLink);
                    // Init head
                    iDeckLinkSink.Init(mGLiveSource, "MG DeckLink Sink");
                    // Start rendering
                    iDeckLinkSink.Start(1);
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(this, "Error occured during output " + ex.Message);
            }
        }

        // Stop: Decklink rendering
        private void buttonStopOutputToDL_Click(object sender, RoutedEventArgs e)
        {
            iDeckLinkSink.Close();
        }

        /// <summary>
        /// When window is closed: Delete sources
        /// </summary>
        /// <param name="sender">Sender of the event: The window</param>
        /// <param name="e">The event on close</param>
        private void Window_Closed(object sender, EventArgs e)
        {
            // Both objects are closed on exit so the devices are released when the window goes
            // away.
            mGLiveSource.Close();
            iDeckLinkSink.Close();
        }

        /// <summary>
        /// Display properties page for CoMLCharGen
        /// </summary>
        /// <param name="sender">The button sending the click event: character generator properties page</param>
        /// <param name="e">The event sent when clicked</param>
        private void buttonCGPropPage_Click(object sender, RoutedEventArgs e)
        {
            if (m_objMLCharGen != null)
                m_objMLCharGen.ShowPropertiesPage(0);
        }

        // Turn sound off
        private void checkBoxDisableAudio_Checked(object sender, RoutedEventArgs e)
        {
            // Only the preview is muted. Audio still goes to the output sink.
            mediaElementPreview.Volume = 0;
        }

        
        // Restore sound
        private void checkBoxDisableAudio_Unchecked(object sender, RoutedEventArgs e)
        {
            // 0.5 is the MediaElement default volume, so unchecking restores the initial level.
            mediaElementPreview.Volume = 0.5;
        }
    }
}

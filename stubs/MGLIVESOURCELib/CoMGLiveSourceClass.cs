// Stand-in for the SDK's MGLIVESOURCELib library: the live source as a plain managed class (no COM here).
// Devices and their lines come from stubs/hardware.txt (kinds "video" and "audio"); the formats a device
// offers are a short fixed list, the same for every device of a kind:
//   video: PAL 720x576 25i, NTSC 720x486 29.97i, HD 1080i 25, HD 720p 50
//   audio: 48000 Hz 16 bit Stereo, 44100 Hz 16 bit Stereo, 32000 Hz 16 bit Stereo
// Nothing is captured or rendered: the object keeps what it is told and reports it back, its clock runs
// while started, levels and quality figures follow from that clock, and a still frame is 0 (no frame).
// Filters added with AddFilter (the grabbers of MLGRABBERLib) get a call Deliver(double dblTime,
// int nMediaTime) (when they have such a public method) every 40 ms while started: video filters the
// frame number, audio filters the time in ms, on the thread that created this object.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Threading;
using StubSupport;

namespace MGLIVESOURCELib
{
    public interface IMGLiveSource
    {
        void GetAvailableDeviceCount(out int _pnCount, eMGDeviceType _eType);
        void GetDeviceName(int _nIndex, out string _pbsName, eMGDeviceType _eType);
        void GetDevice(out string _pbsName, eMGDeviceType _eType);
        void SetDevice(string _bsName, eMGDeviceType _eType);
        void GetLinesCount(out int _pnCount, eMGDeviceType _eType);
        void GetLineName(int _nIndex, out string _pbsName, eMGDeviceType _eType);
        void GetLine(out int _pnIndex, eMGDeviceType _eType);
        void SetLine(int _nIndex, eMGDeviceType _eType);
        void GetFormatCount(out int _pnCount, eMGDeviceType _eType);
        void GetFormatName(int _nIndex, out string _pbsName, eMGDeviceType _eType);
        void GetFormat(out int _pnIndex, out string _pbsName, eMGDeviceType _eType);
        void SetFormat(int _nIndex, eMGDeviceType _eType);
    }

    public interface IMGPreview
    {
        void SetOutputWindow(int _nIndex, int _hWnd, int _hWndNotify);
        void EnableVideo(int _nIndex, int _bEnable);
        void EnableAudio(int _nIndex, int _bEnable);
        void KeepAspect(int _nIndex, int _bKeep);
    }

    public interface IMGPlugins
    {
        void AddFilter(eMGFilterType _eType, object _pFilter, string _bsName);
    }

    /// <summary>The coclass name as some samples spell it.</summary>
    public partial class CoMGLiveSource : CoMGLiveSourceClass
    {
    }

    public partial class CoMGLiveSourceClass : IMGLiveSource, IMGPreview, IMGPlugins
    {
        class Slot
        {
            public string Device = "";
            public int Line;
            public int Format;
            public MG_VID_PROPS CustomVid;
            public MG_AUD_PROPS CustomAud;
        }

        class Filter
        {
            public eMGFilterType Type;
            public object Object;
            public string Name;
        }

        static readonly string[] s_arrVidFormats = { "PAL 720x576 25i", "NTSC 720x486 29.97i", "HD 1080i 25", "HD 720p 50" };
        static readonly int[,] s_arrVidSizes = { { 720, 576 }, { 720, 486 }, { 1920, 1080 }, { 1280, 720 } };
        static readonly double[] s_arrVidRates = { 25.0, 29.97, 25.0, 50.0 };
        static readonly string[] s_arrAudFormats = { "48000 Hz 16 bit Stereo", "44100 Hz 16 bit Stereo", "32000 Hz 16 bit Stereo" };
        static readonly int[] s_arrAudRates = { 48000, 44100, 32000 };

        readonly Slot[] m_arrSlots = { new Slot(), new Slot(), new Slot(), new Slot() };
        readonly List<Filter> m_arrFilters = new List<Filter>();
        readonly double[] m_arrGain = new double[2];
        readonly SynchronizationContext m_syncContext;
        readonly object m_objRegKey = new object();
        Timer m_timer;
        DateTime m_dtStart;
        double m_dblRunBefore;
        bool m_bInit;
        bool m_bStarted;
        string m_sName;
        object m_objOwner;
        int m_nWindow;
        int m_bVideo = 1;
        int m_bAudio = 1;
        int m_bKeepAspect;
        int m_bCompressed;
        string m_sRegistered;
        int m_nFramesCaptured;
        int m_nVideoSamples;
        int m_nAudioSamples;

        public CoMGLiveSourceClass()
        {
            m_syncContext = SynchronizationContext.Current;
            List<StubDevice> arrVideo = StubHardware.Devices("video");
            if (arrVideo.Count > 0)
                m_arrSlots[0].Device = arrVideo[0].Name;
            List<StubDevice> arrAudio = StubHardware.Devices("audio");
            if (arrAudio.Count > 0)
                m_arrSlots[1].Device = arrAudio[0].Name;
        }

        // ---- devices, lines, formats ----

        static bool IsVideo(eMGDeviceType _eType) { return (int)_eType == 0; }

        Slot SlotOf(eMGDeviceType _eType)
        {
            int n = (int)_eType;
            if (n < 0 || n >= m_arrSlots.Length)
                throw new ArgumentException("Unsupported device type: " + _eType, "_eType");
            return m_arrSlots[n];
        }

        static string KindOf(eMGDeviceType _eType) { return IsVideo(_eType) ? "video" : "audio"; }

        string[] Formats(eMGDeviceType _eType) { return IsVideo(_eType) ? s_arrVidFormats : s_arrAudFormats; }

        StubDevice CurrentDevice(eMGDeviceType _eType)
        {
            Slot slot = SlotOf(_eType);
            if (slot.Device == "")
                throw new InvalidOperationException("No device selected");
            return StubHardware.Find(KindOf(_eType), slot.Device);
        }

        public void GetAvailableDeviceCount(out int _pnCount, eMGDeviceType _eType)
        {
            SlotOf(_eType);
            _pnCount = StubHardware.Devices(KindOf(_eType)).Count;
        }

        public void GetDeviceName(int _nIndex, out string _pbsName, eMGDeviceType _eType)
        {
            SlotOf(_eType);
            List<StubDevice> arrDevices = StubHardware.Devices(KindOf(_eType));
            if (_nIndex < 0 || _nIndex >= arrDevices.Count)
                throw new ArgumentOutOfRangeException("_nIndex");
            _pbsName = arrDevices[_nIndex].Name;
        }

        public void GetDevice(ref string _pbsName, eMGDeviceType _eType) { _pbsName = SlotOf(_eType).Device; }
        void IMGLiveSource.GetDevice(out string _pbsName, eMGDeviceType _eType) { _pbsName = SlotOf(_eType).Device; }

        public void SetDevice(string _bsName, eMGDeviceType _eType)
        {
            Slot slot = SlotOf(_eType);
            StubHardware.Find(KindOf(_eType), _bsName);
            if (slot.Device != _bsName)
            {
                slot.Device = _bsName;
                slot.Line = 0;
                slot.Format = 0;
            }
        }

        public void GetLinesCount(out int _pnCount, eMGDeviceType _eType) { _pnCount = CurrentDevice(_eType).Lines.Length; }

        public void GetLineName(int _nIndex, out string _pbsName, eMGDeviceType _eType)
        {
            string[] arrLines = CurrentDevice(_eType).Lines;
            if (_nIndex < 0 || _nIndex >= arrLines.Length)
                throw new ArgumentOutOfRangeException("_nIndex");
            _pbsName = arrLines[_nIndex];
        }

        public void GetLine(ref int _pnIndex, eMGDeviceType _eType) { CurrentDevice(_eType); _pnIndex = SlotOf(_eType).Line; }
        void IMGLiveSource.GetLine(out int _pnIndex, eMGDeviceType _eType) { CurrentDevice(_eType); _pnIndex = SlotOf(_eType).Line; }

        public void SetLine(int _nIndex, eMGDeviceType _eType)
        {
            if (_nIndex < 0 || _nIndex >= CurrentDevice(_eType).Lines.Length)
                throw new ArgumentOutOfRangeException("_nIndex");
            SlotOf(_eType).Line = _nIndex;
        }

        public void GetFormatCount(out int _pnCount, eMGDeviceType _eType) { CurrentDevice(_eType); _pnCount = Formats(_eType).Length; }

        public void GetFormatName(int _nIndex, out string _pbsName, eMGDeviceType _eType)
        {
            CurrentDevice(_eType);
            string[] arrFormats = Formats(_eType);
            if (_nIndex < 0 || _nIndex >= arrFormats.Length)
                throw new ArgumentOutOfRangeException("_nIndex");
            _pbsName = arrFormats[_nIndex];
        }

        /// <summary>The current format's index and name; -1 and a description for a custom format.</summary>
        public void GetFormat(ref int _pnIndex, ref string _pbsName, eMGDeviceType _eType)
        {
            CurrentDevice(_eType);
            Slot slot = SlotOf(_eType);
            _pnIndex = slot.Format;
            _pbsName = slot.Format >= 0 ? Formats(_eType)[slot.Format] : CustomName(slot, _eType);
        }

        void IMGLiveSource.GetFormat(out int _pnIndex, out string _pbsName, eMGDeviceType _eType)
        {
            _pnIndex = 0;
            _pbsName = null;
            GetFormat(ref _pnIndex, ref _pbsName, _eType);
        }

        public void SetFormat(int _nIndex, eMGDeviceType _eType)
        {
            CurrentDevice(_eType);
            if (_nIndex < 0 || _nIndex >= Formats(_eType).Length)
                throw new ArgumentOutOfRangeException("_nIndex");
            SlotOf(_eType).Format = _nIndex;
        }

        static string CustomName(Slot _slot, eMGDeviceType _eType)
        {
            if (IsVideo(_eType))
                return string.Format(CultureInfo.InvariantCulture, "Custom {0}x{1} {2}", _slot.CustomVid.nWidth, _slot.CustomVid.nHeight, _slot.CustomVid.dblRate);
            return string.Format(CultureInfo.InvariantCulture, "Custom {0} Hz {1} bit {2} ch", _slot.CustomAud.nSamplesPerSec, _slot.CustomAud.nBitsPerSample, _slot.CustomAud.nChannels);
        }

        MG_VID_PROPS VidProps(Slot _slot)
        {
            if (_slot.Format < 0)
                return _slot.CustomVid;
            MG_VID_PROPS props = new MG_VID_PROPS();
            props.fccType = eMGFCC.eMGFCC_UYVY;
            props.nWidth = s_arrVidSizes[_slot.Format, 0];
            props.nHeight = s_arrVidSizes[_slot.Format, 1];
            props.dblRate = s_arrVidRates[_slot.Format];
            props.nAspectX = 16;
            props.nAspectY = 9;
            props.eInterlace = _slot.Format == 3 ? eMGInterlace.eMGI_Progressive : eMGInterlace.eMGI_Field1First;
            return props;
        }

        MG_AUD_PROPS AudProps(Slot _slot)
        {
            if (_slot.Format < 0)
                return _slot.CustomAud;
            MG_AUD_PROPS props = new MG_AUD_PROPS();
            props.nChannels = 2;
            props.nBitsPerSample = 16;
            props.nSamplesPerSec = s_arrAudRates[_slot.Format];
            return props;
        }

        /// <summary>The properties of the device's current format (video or audio part, by device type).</summary>
        public void GetCurFormatProps(ref int _pnIndex, ref MG_VID_PROPS _pVidProps, ref MG_AUD_PROPS _pAudProps, eMGDeviceType _eType)
        {
            CurrentDevice(_eType);
            Slot slot = SlotOf(_eType);
            _pnIndex = slot.Format;
            if (IsVideo(_eType))
                _pVidProps = VidProps(slot);
            else
                _pAudProps = AudProps(slot);
        }

        /// <summary>Sets a format not in the list; sizes and rates must be positive.</summary>
        public void SetCustomFormat(ref MG_VID_PROPS _pVidProps, ref MG_AUD_PROPS _pAudProps, eMGDeviceType _eType)
        {
            CurrentDevice(_eType);
            Slot slot = SlotOf(_eType);
            if (IsVideo(_eType))
            {
                if (_pVidProps.nWidth <= 0 || _pVidProps.nHeight <= 0 || _pVidProps.dblRate <= 0)
                    throw new ArgumentException("Invalid custom video format");
                slot.CustomVid = _pVidProps;
            }
            else
            {
                if (_pAudProps.nChannels <= 0 || _pAudProps.nSamplesPerSec <= 0 || _pAudProps.nBitsPerSample <= 0)
                    throw new ArgumentException("Invalid custom audio format");
                slot.CustomAud = _pAudProps;
            }
            slot.Format = -1;
        }

        public void GetOutputProps(out MG_VID_PROPS _pVidProps, out MG_AUD_PROPS _pAudProps)
        {
            _pVidProps = VidProps(m_arrSlots[0]);
            _pAudProps = AudProps(m_arrSlots[1]);
        }

        // ---- preview, options, filters ----

        public void SetOutputWindow(int _nIndex, int _hWnd, int _hWndNotify) { m_nWindow = _hWnd; }
        public void EnableVideo(int _nIndex, int _bEnable) { m_bVideo = _bEnable; }
        public void EnableAudio(int _nIndex, int _bEnable) { m_bAudio = _bEnable; }
        public void KeepAspect(int _nIndex, int _bKeep) { m_bKeepAspect = _bKeep; }
        public void UseCompressedOutput(int _bUse) { m_bCompressed = _bUse; }

        public void AddFilter(eMGFilterType _eType, object _pFilter, string _bsName)
        {
            if (_pFilter == null)
                throw new ArgumentNullException("_pFilter");
            Filter filter = new Filter();
            filter.Type = _eType;
            filter.Object = _pFilter;
            filter.Name = _bsName;
            lock (m_arrFilters)
                m_arrFilters.Add(filter);
        }

        // ---- run state ----

        /// <summary>Opens the selected devices; a video device must be selected.</summary>
        public void Init(object _pOwner, string _bsName)
        {
            if (m_arrSlots[0].Device == "")
                throw new InvalidOperationException("No video capture device selected");
            CurrentDevice(eMGDeviceType.eMGDT_Video);
            m_objOwner = _pOwner;
            m_sName = _bsName;
            m_bInit = true;
            StubObjects.Publish(this, m_sName ?? "", "live", "MGLiveSource", m_bStarted);
        }

        public void Start(int _nFlags)
        {
            if (!m_bInit)
                throw new InvalidOperationException("Live source is not initialized");
            if (m_bStarted)
                return;
            m_bStarted = true;
            m_dtStart = DateTime.UtcNow;
            StubObjects.Publish(this, m_sName ?? "", "live", "MGLiveSource", true);
            m_timer = new Timer(OnTimer, null, 40, 40);
        }

        public void Stop()
        {
            if (!m_bStarted)
                return;
            m_dblRunBefore = RunTime;
            m_bStarted = false;
            if (m_timer != null)
                m_timer.Dispose();
            m_timer = null;
            if (m_bInit)
                StubObjects.Publish(this, m_sName ?? "", "live", "MGLiveSource", false);
        }

        public void Close()
        {
            Stop();
            m_bInit = false;
            m_dblRunBefore = 0;
            StubObjects.Remove(this);
        }

        /// <summary>Seconds the source has been started, over all its runs since Init.</summary>
        public double RunTime
        {
            get { return m_dblRunBefore + (m_bStarted ? (DateTime.UtcNow - m_dtStart).TotalSeconds : 0); }
        }

        double FrameRate
        {
            get
            {
                double dblRate = VidProps(m_arrSlots[0]).dblRate;
                return dblRate > 0 ? dblRate : 25.0;
            }
        }

        void OnTimer(object _state)
        {
            if (!m_bStarted)
                return;
            if (m_syncContext != null)
                m_syncContext.Post(delegate { DeliverSamples(); }, null);
            else
                DeliverSamples();
        }

        void DeliverSamples()
        {
            if (!m_bStarted)
                return;
            double dblTime = RunTime;
            Filter[] arrFilters;
            lock (m_arrFilters)
                arrFilters = m_arrFilters.ToArray();
            int nFrame = (int)(dblTime * FrameRate);
            foreach (Filter filter in arrFilters)
            {
                MethodInfo mi = filter.Object.GetType().GetMethod("Deliver", new Type[] { typeof(double), typeof(int) });
                if (mi == null)
                    continue;
                bool bVideo = filter.Type != eMGFilterType.eMGFT_Audio;
                if (bVideo && m_bVideo == 0)
                    continue;
                if (!bVideo && (m_bAudio == 0 || m_arrSlots[1].Device == ""))
                    continue;
                if (bVideo)
                    m_nVideoSamples++;
                else
                    m_nAudioSamples++;
                try
                {
                    mi.Invoke(filter.Object, new object[] { dblTime, bVideo ? nFrame : (int)(dblTime * 1000) });
                }
                catch (TargetInvocationException)
                {
                    // A filter that fails on one sample does not stop the source.
                }
            }
        }

        // ---- audio ----

        public void SetAudioGain(int _nChannel, double _dblGain, int _nFlags)
        {
            if (_nChannel < 0 || _nChannel > 1)
                throw new ArgumentOutOfRangeException("_nChannel");
            m_arrGain[_nChannel] = _dblGain;
        }

        /// <summary>Level in dB: -20 dB of input plus the channel's gain while started with audio, else -100.</summary>
        public void GetAudioLevel(int _nChannel, ref double _pdblLevel)
        {
            if (_nChannel < 0 || _nChannel > 1)
                throw new ArgumentOutOfRangeException("_nChannel");
            if (!m_bStarted || m_bAudio == 0 || m_arrSlots[1].Device == "")
                _pdblLevel = -100.0;
            else
                _pdblLevel = Math.Min(0.0, -20.0 + m_arrGain[_nChannel]);
        }

        // ---- frames and quality ----

        /// <summary>A still frame of the running source; there are no frames here, so the handle is 0.</summary>
        public void CaptureVideoFrame(ref int _phBitmap, eMGCaptureFields _eFields)
        {
            if (!m_bStarted)
                throw new InvalidOperationException("Live source is not started");
            m_nFramesCaptured++;
            _phBitmap = 0;
        }

        public void GetVideoQuality(ref MG_VID_QUALITY _pQuality)
        {
            if (!m_bStarted)
                throw new InvalidOperationException("Live source is not started");
            _pQuality = new MG_VID_QUALITY();
            _pQuality.dblAvgFrameRate = FrameRate;
            _pQuality.dblFramesDrawn = Math.Floor(RunTime * FrameRate);
        }

        public void GetAudioQuality(ref MG_AUD_QUALITY _pQuality)
        {
            if (!m_bStarted)
                throw new InvalidOperationException("Live source is not started");
            _pQuality = new MG_AUD_QUALITY();
            // Buffer duration and fullness are fixed numbers in this stub, the same on every call
            // while it runs, whereas the library reports them from its actual audio buffering.
            _pQuality.nBufferDuration = 200;
            _pQuality.nBufferFullness = 50;
        }

        public void GetBufferingInfo(ref MG_MLMUX_BUFFERS _pMux, ref MG_MLSOURCE_BUFFERS _pSource)
        {
            if (!m_bStarted)
                throw new InvalidOperationException("Live source is not started");
            _pMux = new MG_MLMUX_BUFFERS();
            // Every buffer count and duration set here is a fixed number, the same on each call,
            // whereas the library fills these structures from its buffers as they stand while
            // running.
            _pMux.nFrameBuffers = 5;
            _pMux.nFramesBuffered = 2;
            _pMux.nMsecAudioBuffer = 200;
            _pMux.nMsecAudioBuffered = 80;
            _pSource = new MG_MLSOURCE_BUFFERS();
            _pSource.nFrameBuffers = 5;
            _pSource.nFramesBuffered = 1;
            _pSource.nMsecAudioBuffer = 200;
            _pSource.nMsecAudioBuffered = 40;
        }

        // ---- virtual sources ----

        /// <summary>Registers (or removes) the source as virtual A/V sources other programs can find; only while closed.</summary>
        public void RegisterAVSources(int _bRegister, string _bsName)
        {
            if (m_bInit)
                throw new InvalidOperationException("Close the live source before changing the registration");
            if (_bRegister != 0)
            {
                if (string.IsNullOrEmpty(_bsName))
                    throw new ArgumentException("A name is needed", "_bsName");
                m_sRegistered = _bsName;
                StubObjects.Publish(m_objRegKey, _bsName, "av", "virtual-source", false);
            }
            else
            {
                m_sRegistered = null;
                StubObjects.Remove(m_objRegKey);
            }
        }

        // ---- configuration file ----

        static readonly string[] s_arrSlotKeys = { "video", "audio", "audio2", "audio3" };

        /// <summary>Writes devices, lines, formats (with a custom format's properties) and switches as key=value lines.</summary>
        public void SaveConfigToFile(string _bsFile)
        {
            if (string.IsNullOrEmpty(_bsFile))
                throw new ArgumentException("No file name", "_bsFile");
            List<string> arrLines = new List<string>();
            arrLines.Add("[MGLiveSource]");
            for (int i = 0; i < m_arrSlots.Length; i++)
            {
                Slot slot = m_arrSlots[i];
                string sKey = s_arrSlotKeys[i];
                arrLines.Add(sKey + ".device=" + slot.Device);
                arrLines.Add(sKey + ".line=" + slot.Line);
                arrLines.Add(sKey + ".format=" + slot.Format);
                if (slot.Format < 0)
                {
                    arrLines.Add(sKey + ".custom=" + string.Format(CultureInfo.InvariantCulture, "{0};{1};{2};{3};{4};{5};{6}",
                        (int)slot.CustomVid.fccType, slot.CustomVid.nWidth, slot.CustomVid.nHeight, slot.CustomVid.dblRate,
                        slot.CustomAud.nChannels, slot.CustomAud.nBitsPerSample, slot.CustomAud.nSamplesPerSec));
                }
            }
            arrLines.Add("video.enabled=" + m_bVideo);
            arrLines.Add("audio.enabled=" + m_bAudio);
            File.WriteAllLines(_bsFile, arrLines.ToArray());
        }

        /// <summary>Reads a file written by SaveConfigToFile; a missing file or another kind of file is refused.</summary>
        public void LoadConfig(string _bsFile, int _nFlags)
        {
            if (!File.Exists(_bsFile))
                throw new FileNotFoundException("Config file not found", _bsFile);
            string[] arrLines = File.ReadAllLines(_bsFile);
            if (arrLines.Length == 0 || arrLines[0].Trim() != "[MGLiveSource]")
                throw new FormatException("Not a live source config file: " + _bsFile);
            Dictionary<string, string> mapValues = new Dictionary<string, string>();
            for (int i = 1; i < arrLines.Length; i++)
            {
                int nEq = arrLines[i].IndexOf('=');
                if (nEq > 0)
                    mapValues[arrLines[i].Substring(0, nEq)] = arrLines[i].Substring(nEq + 1);
            }
            Slot[] arrNew = new Slot[m_arrSlots.Length];
            for (int i = 0; i < m_arrSlots.Length; i++)
            {
                string sKey = s_arrSlotKeys[i];
                Slot slot = new Slot();
                string sValue;
                if (mapValues.TryGetValue(sKey + ".device", out sValue) && sValue != "")
                {
                    StubHardware.Find(i == 0 ? "video" : "audio", sValue);
                    slot.Device = sValue;
                }
                if (mapValues.TryGetValue(sKey + ".line", out sValue))
                    slot.Line = int.Parse(sValue, CultureInfo.InvariantCulture);
                if (mapValues.TryGetValue(sKey + ".format", out sValue))
                    slot.Format = int.Parse(sValue, CultureInfo.InvariantCulture);
                if (mapValues.TryGetValue(sKey + ".custom", out sValue))
                {
                    string[] arrParts = sValue.Split(';');
                    slot.CustomVid.fccType = (eMGFCC)int.Parse(arrParts[0], CultureInfo.InvariantCulture);
                    slot.CustomVid.nWidth = int.Parse(arrParts[1], CultureInfo.InvariantCulture);
                    slot.CustomVid.nHeight = int.Parse(arrParts[2], CultureInfo.InvariantCulture);
                    slot.CustomVid.dblRate = double.Parse(arrParts[3], CultureInfo.InvariantCulture);
                    slot.CustomAud.nChannels = int.Parse(arrParts[4], CultureInfo.InvariantCulture);
                    slot.CustomAud.nBitsPerSample = int.Parse(arrParts[5], CultureInfo.InvariantCulture);
                    slot.CustomAud.nSamplesPerSec = int.Parse(arrParts[6], CultureInfo.InvariantCulture);
                }
                arrNew[i] = slot;
            }
            for (int i = 0; i < m_arrSlots.Length; i++)
                m_arrSlots[i] = arrNew[i];
            string sEnabled;
            if (mapValues.TryGetValue("video.enabled", out sEnabled))
                m_bVideo = int.Parse(sEnabled, CultureInfo.InvariantCulture);
            if (mapValues.TryGetValue("audio.enabled", out sEnabled))
                m_bAudio = int.Parse(sEnabled, CultureInfo.InvariantCulture);
        }

        // ---- what the object was told, read back ----

        public bool IsInit { get { return m_bInit; } }
        public bool IsStarted { get { return m_bStarted; } }
        public string Name { get { return m_sName; } }
        public object Owner { get { return m_objOwner; } }
        public int Window { get { return m_nWindow; } }
        public bool VideoEnabled { get { return m_bVideo != 0; } }
        public bool AudioEnabled { get { return m_bAudio != 0; } }
        public bool AspectKept { get { return m_bKeepAspect != 0; } }
        public bool CompressedOutput { get { return m_bCompressed != 0; } }
        public string RegisteredSources { get { return m_sRegistered; } }
        public int FramesCaptured { get { return m_nFramesCaptured; } }
        public int VideoSamplesDelivered { get { return m_nVideoSamples; } }
        public int AudioSamplesDelivered { get { return m_nAudioSamples; } }
        public double Gain(int _nChannel) { return m_arrGain[_nChannel]; }

        public object[] Filters
        {
            get
            {
                lock (m_arrFilters)
                    return m_arrFilters.ConvertAll(f => f.Object).ToArray();
            }
        }

        /// <summary>The video properties of the device type's current format (custom or listed).</summary>
        public MG_VID_PROPS CurrentVideoProps { get { return VidProps(m_arrSlots[0]); } }
        public int CurrentFormat(eMGDeviceType _eType) { return SlotOf(_eType).Format; }
        public int CurrentLine(eMGDeviceType _eType) { return SlotOf(_eType).Line; }
    }
}

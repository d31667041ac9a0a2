// Stand-in for the SDK's MGCAPTURELib library: the capture-to-file object as a plain managed class
// (no COM here). There is no encoder: recording writes a small text file in place of the media (its
// format, codecs and settings, then the time recorded), and the statistics follow the clock.
// File formats and codecs are a short fixed list (below); each codec has a few settings kept as
// "key=value" pairs: "" is the format's (multiplexer's) settings, "video" and "audio" the codecs'.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using MGCORELib;
using StubSupport;

namespace MGCAPTURELib
{
    public partial class CoMGCaptureClass
    {
        class CCodec
        {
            public string m_sName;
            public string m_sProps;
            public CCodec(string _sName, string _sProps) { m_sName = _sName; m_sProps = _sProps; }
        }

        class CFormat
        {
            public string m_sName;
            public string m_sExt;
            public string m_sProps;
            public CCodec[] m_arrVideo;
            public CCodec[] m_arrAudio;
        }

        // The fixed list of file formats and their codecs.
        static readonly CFormat[] m_arrFormats = new CFormat[]
        {
            new CFormat { m_sName = "MPEG-2 Program Stream", m_sExt = ".mpg", m_sProps = "mux-rate=10080000 packet-size=2048",
                m_arrVideo = new[] { new CCodec("MPEG-2 Video", "bitrate=6000000 gop=15"), new CCodec("MPEG-1 Video", "bitrate=1150000 gop=15") },
                m_arrAudio = new[] { new CCodec("MPEG-1 Layer II", "bitrate=224000"), new CCodec("PCM", "") } },
            new CFormat { m_sName = "AVI", m_sExt = ".avi", m_sProps = "interleave=1",
                m_arrVideo = new[] { new CCodec("Motion JPEG", "quality=90"), new CCodec("Uncompressed", "") },
                m_arrAudio = new[] { new CCodec("PCM", "") } },
            new CFormat { m_sName = "MP4", m_sExt = ".mp4", m_sProps = "fast-start=1",
                m_arrVideo = new[] { new CCodec("H.264", "bitrate=4000000 gop=50 profile=main") },
                m_arrAudio = new[] { new CCodec("AAC", "bitrate=192000") } },
        };

        CFormat m_format = m_arrFormats[0];
        CCodec m_videoCodec = m_arrFormats[0].m_arrVideo[0];
        CCodec m_audioCodec = m_arrFormats[0].m_arrAudio[0];
        Dictionary<string, string> m_mapMux, m_mapVideo, m_mapAudio;

        eMGState m_eState = eMGState.MGS_Empty;
        object m_objSource;
        string m_sName;
        string m_sFileName;
        string m_sCurrentFile;
        int m_nNextFile;
        int m_bDirect;
        eMGC_Type? m_ePropertyPage;
        readonly Stopwatch m_watchFile = new Stopwatch();
        readonly Stopwatch m_watchTotal = new Stopwatch();
        readonly List<string> m_arrWritten = new List<string>();

        public CoMGCaptureClass()
        {
            SetFormat(m_format);
        }

        static Dictionary<string, string> Parse(string _sProps)
        {
            Dictionary<string, string> map = new Dictionary<string, string>();
            foreach (string sPair in (_sProps ?? "").Split(new char[] { ' ', ';', '\r', '\n', '\t' }, StringSplitOptions.RemoveEmptyEntries))
            {
                int nEq = sPair.IndexOf('=');
                if (nEq <= 0 || nEq == sPair.Length - 1)
                    throw new ArgumentException("Bad property (key=value expected): " + sPair);
                map[sPair.Substring(0, nEq)] = sPair.Substring(nEq + 1);
            }
            return map;
        }

        static string Join(Dictionary<string, string> _map)
        {
            return string.Join(" ", _map.Select(kv => kv.Key + "=" + kv.Value));
        }

        void SetFormat(CFormat _format)
        {
            m_format = _format;
            m_mapMux = Parse(_format.m_sProps);
            SetVideoCodec(_format.m_arrVideo[0]);
            SetAudioCodec(_format.m_arrAudio[0]);
        }

        void SetVideoCodec(CCodec _codec) { m_videoCodec = _codec; m_mapVideo = Parse(_codec.m_sProps); }
        void SetAudioCodec(CCodec _codec) { m_audioCodec = _codec; m_mapAudio = Parse(_codec.m_sProps); }

        void CheckInit()
        {
            if (m_eState == eMGState.MGS_Empty)
                throw new InvalidOperationException("Capture object is not initialised");
        }

        bool IsRecording { get { return m_eState == eMGState.MGS_Running || m_eState == eMGState.MGS_Paused; } }

        /// <summary>Switch the object's own preview, which is not drawn here; what is recorded keeps its codecs.</summary>
        public void EnableVideo(int _nIndex, int _bEnable) { }
        public void EnableAudio(int _nIndex, int _bEnable) { }

        /// <summary>Joins the capture to its source object; a missing source is refused.</summary>
        public void Init(object _pSource, string _sName)
        {
            if (_pSource == null)
                throw new ArgumentNullException("_pSource");
            if (IsRecording)
                throw new InvalidOperationException("Capture is recording");
            m_objSource = _pSource;
            m_sName = _sName;
            m_eState = eMGState.MGS_Stopped;
            StubObjects.Publish(this, _sName ?? "", "video+audio", "MGCapture", false);
        }

        public void ConnectToObject(object _pSource)
        {
            if (_pSource == null)
                throw new ArgumentNullException("_pSource");
            CheckInit();
            m_objSource = _pSource;
        }

        /// <summary>Ends a recording that runs and lets go of the source; the object is empty again.</summary>
        public void Close()
        {
            if (IsRecording)
                Stop();
            m_objSource = null;
            m_eState = eMGState.MGS_Empty;
            StubObjects.Remove(this);
        }

        public void GetInfo(out MGO_INFO _pInfo)
        {
            _pInfo = new MGO_INFO();
            _pInfo.eState = m_eState;
        }

        // File formats

        public void FileFormatGetCount(out int _nCount) { _nCount = m_arrFormats.Length; }

        public void FileFormatGetName(int _nIndex, out string _sName, out string _sExt)
        {
            if (_nIndex < 0 || _nIndex >= m_arrFormats.Length)
                throw new ArgumentOutOfRangeException("_nIndex");
            _sName = m_arrFormats[_nIndex].m_sName;
            _sExt = m_arrFormats[_nIndex].m_sExt;
        }

        public void FileFormatGet(out string _sName) { _sName = m_format.m_sName; }

        /// <summary>Chooses a file format by name (its first codecs with their defaults); an unknown name is refused.</summary>
        public void FileFormatSet(string _sName)
        {
            if (IsRecording)
                throw new InvalidOperationException("Capture is recording");
            CFormat format = m_arrFormats.FirstOrDefault(f => f.m_sName == _sName);
            if (format == null)
                throw new ArgumentException("No such file format: " + _sName);
            SetFormat(format);
        }

        // Codecs of the current format (after Init)

        public void VideoCodecGetCount(out int _nCount) { CheckInit(); _nCount = m_format.m_arrVideo.Length; }
        public void AudioCodecGetCount(out int _nCount) { CheckInit(); _nCount = m_format.m_arrAudio.Length; }

        public void VideoCodecGetName(int _nIndex, out string _sName) { _sName = CodecAt(m_format.m_arrVideo, _nIndex).m_sName; }
        public void AudioCodecGetName(int _nIndex, out string _sName) { _sName = CodecAt(m_format.m_arrAudio, _nIndex).m_sName; }

        CCodec CodecAt(CCodec[] _arrCodecs, int _nIndex)
        {
            CheckInit();
            if (_nIndex < 0 || _nIndex >= _arrCodecs.Length)
                throw new ArgumentOutOfRangeException("_nIndex");
            return _arrCodecs[_nIndex];
        }

        public void VideoCodecGet(out string _sName) { CheckInit(); _sName = m_videoCodec.m_sName; }
        public void AudioCodecGet(out string _sName) { CheckInit(); _sName = m_audioCodec.m_sName; }

        public void VideoCodecSet(string _sName) { SetVideoCodec(FindCodec(m_format.m_arrVideo, _sName)); }
        public void AudioCodecSet(string _sName) { SetAudioCodec(FindCodec(m_format.m_arrAudio, _sName)); }

        CCodec FindCodec(CCodec[] _arrCodecs, string _sName)
        {
            CheckInit();
            if (IsRecording)
                throw new InvalidOperationException("Capture is recording");
            CCodec codec = _arrCodecs.FirstOrDefault(c => c.m_sName == _sName);
            if (codec == null)
                throw new ArgumentException("No such codec for " + m_format.m_sName + ": " + _sName);
            return codec;
        }

        // Settings: "name" and "file-ext" of the format; "", "video", "audio" as key=value strings;
        // "key", "video::key", "audio::key" for one setting.

        Dictionary<string, string> Section(string _sSection)
        {
            if (_sSection == "")
                return m_mapMux;
            CheckInit();
            if (_sSection == "video")
                return m_mapVideo;
            if (_sSection == "audio")
                return m_mapAudio;
            throw new ArgumentException("No such property section: " + _sSection);
        }

        static void Split(string _sName, out string _sSection, out string _sKey)
        {
            int nSep = _sName.IndexOf("::", StringComparison.Ordinal);
            _sSection = nSep < 0 ? "" : _sName.Substring(0, nSep);
            _sKey = nSep < 0 ? _sName : _sName.Substring(nSep + 2);
        }

        public void GetProperties(string _sName, out string _sValue)
        {
            _sName = _sName ?? "";
            if (_sName == "name")
                _sValue = m_format.m_sName;
            else if (_sName == "file-ext")
                _sValue = m_format.m_sExt;
            else if (_sName == "" || _sName == "video" || _sName == "audio")
                _sValue = Join(Section(_sName));
            else
            {
                string sSection, sKey;
                Split(_sName, out sSection, out sKey);
                if (!Section(sSection).TryGetValue(sKey, out _sValue))
                    throw new ArgumentException("No such property: " + _sName);
            }
        }

        /// <summary>Sets settings; unknown keys and non-numeric rates are refused. An empty value for a
        /// setting the codec does not have is nothing to set.</summary>
        public void SetProperties(string _sName, string _sValue)
        {
            _sName = _sName ?? "";
            if (IsRecording)
                throw new InvalidOperationException("Capture is recording");
            if (_sName == "name" || _sName == "file-ext")
                throw new ArgumentException("Read-only property: " + _sName);
            Dictionary<string, string> mapNew;
            Dictionary<string, string> mapTarget;
            if (_sName == "" || _sName == "video" || _sName == "audio")
            {
                mapTarget = Section(_sName);
                mapNew = Parse(_sValue);
            }
            else
            {
                string sSection, sKey;
                Split(_sName, out sSection, out sKey);
                mapTarget = Section(sSection);
                if (string.IsNullOrEmpty(_sValue) && !mapTarget.ContainsKey(sKey))
                    return;
                mapNew = new Dictionary<string, string>();
                mapNew[sKey] = _sValue ?? "";
            }
            foreach (KeyValuePair<string, string> kv in mapNew)
            {
                if (!mapTarget.ContainsKey(kv.Key))
                    throw new ArgumentException("No such property: " + kv.Key);
                long nValue;
                if ((kv.Key.EndsWith("rate") || kv.Key == "gop" || kv.Key == "quality") && (!long.TryParse(kv.Value, out nValue) || nValue <= 0))
                    throw new ArgumentException("Bad value for " + kv.Key + ": " + kv.Value);
            }
            foreach (KeyValuePair<string, string> kv in mapNew)
                mapTarget[kv.Key] = kv.Value;
        }

        /// <summary>No dialogs here: the page asked for is kept (LastPropertyPage).</summary>
        public void ShowPropertiesPage(eMGC_Type _eType, int _hWnd, int _nFlags)
        {
            if (!Enum.IsDefined(typeof(eMGC_Type), _eType))
                throw new ArgumentException("Bad property page: " + _eType);
            if (_eType != eMGC_Type.MGC_Capture)
                CheckInit();
            m_ePropertyPage = _eType;
        }

        // Config files

        public void SaveToXMLFile(string _sPath, int _nFlags)
        {
            if (string.IsNullOrEmpty(_sPath))
                throw new ArgumentException("No file name");
            XElement xml = new XElement("capture-config",
                new XElement("format", new XAttribute("name", m_format.m_sName), Join(m_mapMux)),
                new XElement("video", new XAttribute("codec", m_videoCodec.m_sName), Join(m_mapVideo)),
                new XElement("audio", new XAttribute("codec", m_audioCodec.m_sName), Join(m_mapAudio)));
            xml.Save(_sPath);
        }

        /// <summary>Takes format, codecs and settings from a saved file; a missing or bad file is refused
        /// and leaves the settings as they were.</summary>
        public void LoadFromXML(string _sPath, int _nFlags)
        {
            if (string.IsNullOrEmpty(_sPath) || !File.Exists(_sPath))
                throw new FileNotFoundException("Config file not found", _sPath);
            if (IsRecording)
                throw new InvalidOperationException("Capture is recording");
            XElement xml = XElement.Load(_sPath);
            XElement xFormat = xml.Element("format"), xVideo = xml.Element("video"), xAudio = xml.Element("audio");
            if (xml.Name != "capture-config" || xFormat == null || xVideo == null || xAudio == null)
                throw new FormatException("Not a capture config: " + _sPath);
            CFormat format = m_arrFormats.FirstOrDefault(f => f.m_sName == (string)xFormat.Attribute("name"));
            CCodec video = format == null ? null : format.m_arrVideo.FirstOrDefault(c => c.m_sName == (string)xVideo.Attribute("codec"));
            CCodec audio = format == null ? null : format.m_arrAudio.FirstOrDefault(c => c.m_sName == (string)xAudio.Attribute("codec"));
            if (video == null || audio == null)
                throw new FormatException("Unknown format or codec in " + _sPath);
            Dictionary<string, string> mapMux = Parse(xFormat.Value), mapVideo = Parse(xVideo.Value), mapAudio = Parse(xAudio.Value);
            m_format = format;
            m_mapMux = mapMux;
            m_videoCodec = video;
            m_mapVideo = mapVideo;
            m_audioCodec = audio;
            m_mapAudio = mapAudio;
        }

        // Recording

        /// <summary>The file the next Start writes; its folder must exist. With _bAddTime the start
        /// time is added to the name (name_yyyyMMdd_HHmmss.ext).</summary>
        public void SetFileName(string _sPath, int _bAddTime)
        {
            if (string.IsNullOrEmpty(_sPath))
                throw new ArgumentException("No file name");
            string sDir = Path.GetDirectoryName(Path.GetFullPath(_sPath));
            if (!Directory.Exists(sDir))
                throw new DirectoryNotFoundException("No such folder: " + sDir);
            if (_bAddTime != 0)
                _sPath = Path.Combine(sDir, Path.GetFileNameWithoutExtension(_sPath) + DateTime.Now.ToString("_yyyyMMdd_HHmmss") + Path.GetExtension(_sPath));
            m_sFileName = _sPath;
        }

        public void Start(int _bDirect)
        {
            CheckInit();
            if (IsRecording)
                throw new InvalidOperationException("Capture is already recording");
            if (m_sFileName == null)
                throw new InvalidOperationException("No file name set");
            m_bDirect = _bDirect;
            m_nNextFile = 1;
            m_arrWritten.Clear();
            BeginFile(m_sFileName);
            m_watchTotal.Restart();
            m_eState = eMGState.MGS_Running;
            StubObjects.Publish(this, m_sName ?? "", "video+audio", "MGCapture", true);
        }

        void BeginFile(string _sPath)
        {
            File.WriteAllLines(_sPath, new string[]
            {
                "capture of " + m_sName,
                "format=" + m_format.m_sName + " " + Join(m_mapMux),
                "video=" + m_videoCodec.m_sName + " " + Join(m_mapVideo),
                "audio=" + m_audioCodec.m_sName + " " + Join(m_mapAudio),
                "started=" + DateTime.Now.ToString("s"),
            });
            m_sCurrentFile = _sPath;
            m_arrWritten.Add(_sPath);
            m_watchFile.Restart();
        }

        MG_CAPTURE_STAT EndFile()
        {
            MG_CAPTURE_STAT stat = Statistics();
            File.AppendAllText(m_sCurrentFile, "duration=" + Format(stat.currentDuration) + Environment.NewLine);
            return stat;
        }

        /// <summary>Pauses a running recording, or runs a paused one again.</summary>
        public void Pause()
        {
            if (m_eState == eMGState.MGS_Running)
            {
                m_watchFile.Stop();
                m_watchTotal.Stop();
                m_eState = eMGState.MGS_Paused;
            }
            else if (m_eState == eMGState.MGS_Paused)
            {
                m_watchFile.Start();
                m_watchTotal.Start();
                m_eState = eMGState.MGS_Running;
            }
            else
                throw new InvalidOperationException("Capture is not recording");
        }

        public void Stop()
        {
            CheckInit();
            if (!IsRecording)
                return;
            EndFile();
            m_watchFile.Stop();
            m_watchTotal.Stop();
            m_eState = eMGState.MGS_Stopped;
            StubObjects.Publish(this, m_sName ?? "", "video+audio", "MGCapture", false);
        }

        /// <summary>Ends the current file and goes on in the next one: the name given, or else the
        /// started name with _001, _002... added. The statistics returned are those of the ended file.</summary>
        public void SwitchToNext(string _sNextFile, out MG_CAPTURE_STAT _pStat)
        {
            if (!IsRecording)
                throw new InvalidOperationException("Capture is not recording");
            string sNext = _sNextFile;
            if (string.IsNullOrEmpty(sNext))
                sNext = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(m_sFileName)),
                    Path.GetFileNameWithoutExtension(m_sFileName) + "_" + (m_nNextFile++).ToString("000") + Path.GetExtension(m_sFileName));
            else if (!Directory.Exists(Path.GetDirectoryName(Path.GetFullPath(sNext))))
                throw new DirectoryNotFoundException("No such folder for " + sNext);
            _pStat = EndFile();
            BeginFile(sNext);
            if (m_eState == eMGState.MGS_Paused)
                m_watchFile.Stop();
        }

        MG_CAPTURE_STAT Statistics()
        {
            MG_CAPTURE_STAT stat = new MG_CAPTURE_STAT();
            stat.currentDuration = TimeCode(m_watchFile.Elapsed);
            stat.totalDuration = TimeCode(m_watchTotal.Elapsed);
            return stat;
        }

        public void GetStatistics(out MG_CAPTURE_STAT _pStat)
        {
            CheckInit();
            _pStat = Statistics();
        }

        static MG_TIMECODE TimeCode(TimeSpan _time)
        {
            MG_TIMECODE tc = new MG_TIMECODE();
            tc.nHours = (int)_time.TotalHours;
            tc.nMinutes = _time.Minutes;
            tc.nSeconds = _time.Seconds;
            tc.nFrames = _time.Milliseconds / 40; // 25 frames a second
            return tc;
        }

        static string Format(MG_TIMECODE _tc)
        {
            return _tc.nHours.ToString("00") + ":" + _tc.nMinutes.ToString("00") + ":" + _tc.nSeconds.ToString("00") + ":" + _tc.nFrames.ToString("00");
        }

        /// <summary>Buffers between the source and the file: filled only while recording.</summary>
        public void GetBufferingInfo(out MG_MLMUX_BUFFERS _pMux, out MG_MLSOURCE_BUFFERS _pSource)
        {
            CheckInit();
            // Every count here is a fixed number, and the filled counts are given only while
            // running, not while paused. The SDK object reports the levels its buffers actually
            // hold.
            bool bRun = m_eState == eMGState.MGS_Running;
            _pMux = new MG_MLMUX_BUFFERS();
            _pMux.nFrameBuffers = 16;
            _pMux.nFramesBuffered = bRun ? 2 : 0;
            _pMux.nMsecAudioBuffer = 2000;
            _pMux.nMsecAudioBuffered = bRun ? 400 : 0;
            _pSource = new MG_MLSOURCE_BUFFERS();
            _pSource.nVideoBuffers = 16;
            _pSource.nVideoBuffered = bRun ? 3 : 0;
            _pSource.nVideoBuffersUsed = bRun ? 5 : 0;
            _pSource.nAudioBuffers = 32;
            _pSource.nAudioBuffered = bRun ? 7 : 0;
            _pSource.nAudioBuffersUsed = bRun ? 9 : 0;
        }

        // What the object was told, for a reader (tests)
        public object Source { get { return m_objSource; } }
        public string FileName { get { return m_sFileName; } }
        public string[] FilesWritten { get { return m_arrWritten.ToArray(); } }
        public bool IsDirect { get { return m_bDirect != 0; } }
        public eMGC_Type? LastPropertyPage { get { return m_ePropertyPage; } }
    }
}

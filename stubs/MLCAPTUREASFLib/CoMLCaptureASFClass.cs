// Stand-in for the SDK's MLCAPTUREASFLib library: the ASF (WMV/WMA) capture and streaming object as a
// plain managed class (no COM here). Nothing is encoded or sent over the network: the object keeps its
// properties and reports them back, a file it is told to write is written (see CaptureFile.cs), and the
// publishing points it is given are kept as state.
// Codec and format lists are a short fixed list:
//   WMV codecs: Windows Media Video 9, Windows Media Video 8, Windows Media Video 9 Advanced Profile
//   WMA codecs: Windows Media Audio 9.2 (formats 128/64/32 kbps stereo), Windows Media Audio Voice 9
//   (formats 20/16 kbps mono)
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using StubSupport;

namespace MLCAPTUREASFLib
{
    public enum ASF_FLAGS
    {
        ASF_FLAGS_NONE = 0,
        ASF_STRICT_MODE = 1,
        ASF_1PASSVBR = 2,
        ASF_FLAGS_WMV = 4,
        ASF_FLAGS_AUDIO_INTERVALS = 8,
        ASF_FLAG_LOSSLESS = 16,
        ASF_FLAG_FILETIMESTAMP = 32,
    }

    public enum eMGState
    {
        MG_ST_NONE = 0,
        mgStateEmpty = 0,
        MG_ST_RUNNING = 1,
        mgStateRunning = 1,
        /// <summary>Ran and ended (stopped, or the source ended): both spellings mean that.</summary>
        MG_ST_COMPLETED = 2,
        mgStateStopped = 2,
    }

    public struct ASF_PROPS
    {
        public string bsVideoCodecName;
        public string bsAudioCodecName;
        public string bsAudioFormat;
        public string bsASFProfile;
        public int nBitrate;
        public ASF_FLAGS nFlags;
    }

    public struct PUBLISH_PROPS
    {
        public int bHTTPStreaming;
        public int nHTTPPort;
        public int bPushStreaming;
        public string bsServerURL;
        public int bFileCapture;
        public string bsFileName;
    }

    public struct MG_TIMECODE
    {
        public int nHours;
        public int nMinutes;
        public int nSeconds;
        public int nFrames;
    }

    public struct MG_CAPTURE_STAT
    {
        public string bsFileName;
        public double dblDuration;
        public long llFileSize;
    }

    public struct MGO_INFO
    {
        public eMGState eState;
    }

    public partial class CoMLCaptureASF : CoMLCaptureASFClass
    {
    }

    public partial class CoMLCaptureASFClass
    {
        static readonly string[] s_arrWMV = { "Windows Media Video 9", "Windows Media Video 8", "Windows Media Video 9 Advanced Profile" };
        static readonly string[] s_arrWMA = { "Windows Media Audio 9.2", "Windows Media Audio Voice 9" };
        static readonly string[][] s_arrWMAFormats =
        {
            new string[] { "128 kbps, 48 kHz, stereo CBR", "64 kbps, 44 kHz, stereo CBR", "32 kbps, 32 kHz, stereo CBR" },
            new string[] { "20 kbps, 22 kHz, mono CBR", "16 kbps, 16 kHz, mono CBR" },
        };

        ASF_PROPS m_props;
        PUBLISH_PROPS m_publish;
        MG_TIMECODE m_timecode;
        object m_objSource;
        string m_sName;
        string m_sFileName;
        eMGState m_eState;
        int m_nStartFlags;
        bool m_bSourceRan;
        readonly List<string> m_arrFiles = new List<string>();
        readonly CaptureFile m_file;

        public CoMLCaptureASFClass()
        {
            m_props.bsVideoCodecName = s_arrWMV[0];
            m_props.bsAudioCodecName = s_arrWMA[0];
            m_props.bsAudioFormat = s_arrWMAFormats[0][0];
            m_props.bsASFProfile = "";
            m_props.nBitrate = 512 * 1024;
            m_file = new CaptureFile(Header, false);
        }

        byte[] Header()
        {
            byte[] arrGuid = new Guid("75B22630-668E-11CF-A6D9-00AA0062CE6C").ToByteArray();
            return CaptureFile.Header(arrGuid, "ASF stand-in\nvideo=" + m_props.bsVideoCodecName + "\naudio=" + m_props.bsAudioCodecName +
                "\nformat=" + m_props.bsAudioFormat + "\nprofile=" + m_props.bsASFProfile + "\nbitrate=" + m_props.nBitrate + "\nflags=" + (int)m_props.nFlags);
        }

        // ---- codec and format lists ----

        public void GetWMVCodecCount(ref int _pnCount) { _pnCount = s_arrWMV.Length; }

        public void GetWMVCodecName(int _nIndex, ref string _pbsName)
        {
            if (_nIndex < 0 || _nIndex >= s_arrWMV.Length)
                throw new ArgumentOutOfRangeException("_nIndex");
            _pbsName = s_arrWMV[_nIndex];
        }

        public void GetWMACodecCount(ref int _pnCount) { _pnCount = s_arrWMA.Length; }

        public void GetWMACodecName(int _nIndex, ref string _pbsName)
        {
            if (_nIndex < 0 || _nIndex >= s_arrWMA.Length)
                throw new ArgumentOutOfRangeException("_nIndex");
            _pbsName = s_arrWMA[_nIndex];
        }

        public void GetWMAFormatCount(int _nCodec, ref int _pnCount)
        {
            if (_nCodec < 0 || _nCodec >= s_arrWMA.Length)
                throw new ArgumentOutOfRangeException("_nCodec");
            _pnCount = s_arrWMAFormats[_nCodec].Length;
        }

        public void GetWMAFormatName(int _nCodec, int _nIndex, ref string _pbsName)
        {
            if (_nCodec < 0 || _nCodec >= s_arrWMA.Length)
                throw new ArgumentOutOfRangeException("_nCodec");
            if (_nIndex < 0 || _nIndex >= s_arrWMAFormats[_nCodec].Length)
                throw new ArgumentOutOfRangeException("_nIndex");
            _pbsName = s_arrWMAFormats[_nCodec][_nIndex];
        }

        // ---- properties ----

        public void GetASFProps(out ASF_PROPS _pProps) { _pProps = m_props; }

        /// <summary>Empty names leave the choice to the object; unknown codecs or formats, a negative
        /// bitrate or a missing profile file are refused; not while started.</summary>
        public void SetASFProps(ref ASF_PROPS _pProps)
        {
            if (m_eState == eMGState.MG_ST_RUNNING)
                throw new InvalidOperationException("Stop the capture before changing its properties");
            if (!string.IsNullOrEmpty(_pProps.bsVideoCodecName) && Array.IndexOf(s_arrWMV, _pProps.bsVideoCodecName) < 0)
                throw new ArgumentException("Unknown video codec: " + _pProps.bsVideoCodecName);
            int nCodec = string.IsNullOrEmpty(_pProps.bsAudioCodecName) ? 0 : Array.IndexOf(s_arrWMA, _pProps.bsAudioCodecName);
            if (nCodec < 0)
                throw new ArgumentException("Unknown audio codec: " + _pProps.bsAudioCodecName);
            if (!string.IsNullOrEmpty(_pProps.bsAudioFormat) && Array.IndexOf(s_arrWMAFormats[nCodec], _pProps.bsAudioFormat) < 0)
                throw new ArgumentException("Unknown audio format for " + s_arrWMA[nCodec] + ": " + _pProps.bsAudioFormat);
            if (_pProps.nBitrate < 0)
                throw new ArgumentOutOfRangeException("nBitrate");
            if (!string.IsNullOrEmpty(_pProps.bsASFProfile) && !File.Exists(_pProps.bsASFProfile))
                throw new FileNotFoundException("Profile not found", _pProps.bsASFProfile);
            m_props = _pProps;
        }

        /// <summary>HTTP port 1..65535 when HTTP is on; a server URL when push is on.</summary>
        public void SetPublishProps(ref PUBLISH_PROPS _pProps)
        {
            if (_pProps.bHTTPStreaming != 0 && (_pProps.nHTTPPort <= 0 || _pProps.nHTTPPort > 65535))
                throw new ArgumentOutOfRangeException("nHTTPPort");
            if (_pProps.bPushStreaming != 0 && string.IsNullOrEmpty(_pProps.bsServerURL))
                throw new ArgumentException("Push streaming needs a server URL");
            if (_pProps.bFileCapture != 0 && string.IsNullOrEmpty(_pProps.bsFileName))
                throw new ArgumentException("File capture needs a file name");
            m_publish = _pProps;
        }

        public void SetStartTimecode(ref MG_TIMECODE _pTimecode) { m_timecode = _pTimecode; }

        public void SetFileName(string _bsFileName, int _nFlags)
        {
            if (string.IsNullOrEmpty(_bsFileName))
                throw new ArgumentException("No file name", "_bsFileName");
            m_sFileName = _bsFileName;
        }

        // ---- run state ----

        public void Init(object _pSource, string _bsName)
        {
            if (_pSource == null)
                throw new ArgumentNullException("_pSource");
            m_objSource = _pSource;
            m_sName = _bsName;
        }

        /// <summary>Starts writing the file (SetFileName, or the publish file) and/or serving the stream;
        /// without a source or anything to do it is refused.</summary>
        public void Start(int _nFlags)
        {
            if (m_objSource == null)
                throw new InvalidOperationException("Capture is not initialized");
            if (m_eState == eMGState.MG_ST_RUNNING)
                return;
            string sFile = m_sFileName;
            if (sFile == null && m_publish.bFileCapture != 0)
                sFile = m_publish.bsFileName;
            if (sFile == null && m_publish.bHTTPStreaming == 0 && m_publish.bPushStreaming == 0)
                throw new InvalidOperationException("No file name and no streaming set");
            if (sFile != null)
            {
                m_file.Start(sFile);
                m_arrFiles.Add(sFile);
            }
            m_nStartFlags = _nFlags;
            m_bSourceRan = false;
            m_eState = eMGState.MG_ST_RUNNING;
        }

        public void SwitchToNext(string _bsNextFile, ref MG_CAPTURE_STAT _pStat)
        {
            if (m_eState != eMGState.MG_ST_RUNNING || !m_file.IsOpen)
                throw new InvalidOperationException("No file capture is running");
            _pStat = new MG_CAPTURE_STAT();
            _pStat.bsFileName = m_file.Switch(_bsNextFile, out _pStat.dblDuration, out _pStat.llFileSize);
            m_arrFiles.Add(m_file.Path);
        }

        public void Stop()
        {
            m_file.Stop();
            if (m_eState == eMGState.MG_ST_RUNNING)
                m_eState = eMGState.MG_ST_COMPLETED;
        }

        public void Close()
        {
            m_file.Stop();
            m_eState = eMGState.MG_ST_NONE;
            m_objSource = null;
            m_sFileName = null;
        }

        /// <summary>The state; a running capture whose source was seen running and now reports it has
        /// stopped (its bool IsStarted) has completed.</summary>
        public void GetInfo(ref MGO_INFO _pInfo)
        {
            if (m_eState == eMGState.MG_ST_RUNNING && m_objSource != null)
            {
                bool? bStopped = SourceStopped(m_objSource);
                if (bStopped == false)
                    m_bSourceRan = true;
                else if (bStopped == true && m_bSourceRan)
                    Stop();
            }
            _pInfo.eState = m_eState;
        }

        static bool? SourceStopped(object _pSource)
        {
            PropertyInfo pi = _pSource.GetType().GetProperty("IsStarted", typeof(bool));
            return pi == null ? (bool?)null : !(bool)pi.GetValue(_pSource, null);
        }

        // ---- what the object was told, read back ----

        public ASF_PROPS Props { get { return m_props; } }
        public PUBLISH_PROPS Publish { get { return m_publish; } }
        public MG_TIMECODE StartTimecode { get { return m_timecode; } }
        public object Source { get { return m_objSource; } }
        public string Name { get { return m_sName; } }
        public bool IsStarted { get { return m_eState == eMGState.MG_ST_RUNNING; } }
        public int StartFlags { get { return m_nStartFlags; } }
        /// <summary>Every file written since creation, in order.</summary>
        public string[] Files { get { return m_arrFiles.ToArray(); } }
    }
}

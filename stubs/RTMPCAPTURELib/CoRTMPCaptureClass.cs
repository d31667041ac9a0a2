// Stand-in for the SDK's RTMPCAPTURELib library: the RTMP streaming encoder as a plain managed class
// (no COM here). Nothing is encoded or sent: it keeps the encoding properties, the stream URL and its
// source, and while started its statistics count the seconds and bytes that would have gone out.
// A URL that is not rtmp://... or a start without Init is refused.
using System;
using System.Diagnostics;

namespace RTMPCAPTURELib
{
    public enum eMGRT_EncodeType
    {
        RT_ENCODE_H264_AVCC_MOV = 0,
    }

    public struct MG_RTMP_ENCODE_PROPS
    {
        public int nVideoBitrate;
        public int nAudioBitrate;
        public eMGRT_EncodeType eEncodeType;
    }

    public struct MG_RTMP_ENCODE_STAT
    {
        public double dblSeconds;
        public long lBytes;
        public int nBitrate;
    }

    public struct MG_RTMP_PBL_STAT
    {
        public long lBytesSent;
        public int bConnected;
    }

    public partial class CoRTMPCaptureClass
    {
        MG_RTMP_ENCODE_PROPS m_props;
        string m_sUrl;
        object m_objSource;
        string m_sName;
        readonly Stopwatch m_watch = new Stopwatch();

        public void SetEncodingProps(ref MG_RTMP_ENCODE_PROPS _pProps, string _sOptions)
        {
            if (_pProps.nVideoBitrate <= 0 || _pProps.nAudioBitrate <= 0)
                throw new ArgumentException("Bad bitrate");
            m_props = _pProps;
        }

        public void SetFileName(string _sUrl, int _nFlags)
        {
            if (_sUrl == null || !_sUrl.StartsWith("rtmp://", StringComparison.OrdinalIgnoreCase) || _sUrl.Length <= 7)
                throw new ArgumentException("Not an RTMP address: " + _sUrl);
            m_sUrl = _sUrl;
        }

        public void Init(object _pSource, string _sName)
        {
            if (_pSource == null)
                throw new ArgumentNullException("_pSource");
            m_objSource = _pSource;
            m_sName = _sName;
        }

        public void Start(int _nFlags)
        {
            if (m_objSource == null || m_sUrl == null)
                throw new InvalidOperationException("RTMP capture is not initialized");
            m_watch.Restart();
        }

        public void Stop() { m_watch.Stop(); }

        public void Close()
        {
            m_watch.Reset();
            m_objSource = null;
        }

        public void GetRTMPStatistics(ref MG_RTMP_ENCODE_STAT _pVideo, ref MG_RTMP_ENCODE_STAT _pAudio, ref MG_RTMP_PBL_STAT _pPublish)
        {
            double dbl = m_watch.Elapsed.TotalSeconds;
            _pVideo.dblSeconds = _pAudio.dblSeconds = dbl;
            _pVideo.nBitrate = m_props.nVideoBitrate;
            _pAudio.nBitrate = m_props.nAudioBitrate;
            _pVideo.lBytes = (long)(dbl * m_props.nVideoBitrate * 128);
            _pAudio.lBytes = (long)(dbl * m_props.nAudioBitrate * 128);
            _pPublish.lBytesSent = _pVideo.lBytes + _pAudio.lBytes;
            _pPublish.bConnected = m_watch.IsRunning ? 1 : 0;
        }

        public bool IsRunning { get { return m_watch.IsRunning; } }
        public string Url { get { return m_sUrl; } }
        public object Source { get { return m_objSource; } }
        public MG_RTMP_ENCODE_PROPS Props { get { return m_props; } }
    }
}

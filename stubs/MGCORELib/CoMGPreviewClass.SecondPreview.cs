// Stand-in for the SDK's MGCORELib library: the preview calls of 001's second preview window (FormPreview):
// initial props, original times, buffers, deinterlace mode, cropping and the OnEvent timecode event.
// Nothing is rendered: the preview reports the output format and position of the playout it was Init-ed
// with (another source: a 720x576, 25 fps stereo output whose time runs on the clock while started);
// every 200 ms it raises MGPREV_EVENT_TIMECODE through the creator's SynchronizationContext (Post) once
// a handler is joined.
using System;
using System.Diagnostics;
using System.Threading;

namespace MGCORELib
{
    public enum MGPREV_EVENT
    {
        MGPREV_EVENT_TIMECODE = 1,
    }

    /// <summary>How the preview deinterlaces what it shows.</summary>
    public enum eMGPreviewDeinterlace
    {
        MGDI_None = 0,
        MGDI_Blend = 1,
        MGDI_BobTop = 2,
        MGDI_BobBottom = 3,
    }

    public struct MG_VID_PROPS
    {
        public int nWidth;
        public int nHeight;
        public double dblRate;
    }

    public struct MG_AUD_PROPS
    {
        public int nChannels;
        public int nSamplesPerSec;
        public int nBitsPerSample;
    }

    public struct tagRECT
    {
        public int left;
        public int top;
        public int right;
        public int bottom;
    }

    public delegate void IMGPreviewEvents_OnEventEventHandler(int _lEventCode, int _lParam1, int _lParam2, int _lExtParam);

    public partial class CoMGPreviewClass
    {
        readonly SynchronizationContext m_ctxEvents = SynchronizationContext.Current;
        readonly Stopwatch m_watchTime = new Stopwatch();
        System.Threading.Timer m_timerEvents;
        IMGPreviewEvents_OnEventEventHandler m_fnOnEvent;
        eMGPreviewDeinterlace m_eDeinterlace;
        tagRECT m_rcCrop;

        public event IMGPreviewEvents_OnEventEventHandler OnEvent
        {
            add
            {
                lock (m_watchTime)
                {
                    m_fnOnEvent += value;
                    if (m_timerEvents == null)
                        m_timerEvents = new System.Threading.Timer(delegate { TickEvents(); }, null, 200, 200);
                }
            }
            remove
            {
                lock (m_watchTime)
                {
                    m_fnOnEvent -= value;
                    if (m_fnOnEvent == null && m_timerEvents != null)
                    {
                        m_timerEvents.Dispose();
                        m_timerEvents = null;
                    }
                }
            }
        }

        void TickEvents()
        {
            if (!RunClock())
                return;
            SendOrPostCallback fn = delegate
            {
                IMGPreviewEvents_OnEventEventHandler handler = m_fnOnEvent;
                if (handler != null && m_bStarted)
                    handler((int)MGPREV_EVENT.MGPREV_EVENT_TIMECODE, 0, 0, 0);
            };
            if (m_ctxEvents != null)
                m_ctxEvents.Post(fn, null);
            else
                fn(null);
        }

        /// <summary>The clock runs from the first look after Start until the preview stops.</summary>
        bool RunClock()
        {
            lock (m_watchTime)
            {
                if (m_bStarted && !m_watchTime.IsRunning)
                    m_watchTime.Start();
                else if (!m_bStarted)
                    m_watchTime.Reset();
                return m_bStarted;
            }
        }

        /// <summary>Seconds and frame number of what the preview shows: the playout's position, else its own clock.</summary>
        public void GetVideoOriginalTimes(int _nIndex, out double _dblSec, out int _nFrame)
        {
            RunClock();
            MGPLAYOUTLib.CoMGPlayoutClass playout = m_objSource as MGPLAYOUTLib.CoMGPlayoutClass;
            if (playout == null)
            {
                _dblSec = m_watchTime.Elapsed.TotalSeconds;
                _nFrame = (int)(_dblSec * 25);
                return;
            }
            long lPos;
            MG_VID_PROPS vidProps, vidPropsOpt;
            MG_AUD_PROPS audProps;
            playout.GetCurrentPosition(out lPos);
            GetInitialProps(out vidProps, out audProps, out vidPropsOpt);
            _dblSec = (double)lPos / MGPLAYOUTLib.CoMGPlayoutClass.ONESEC;
            _nFrame = (int)(_dblSec * (vidProps.dblRate > 0 ? vidProps.dblRate : 25));
        }

        /// <summary>The output format of the preview and its video format after options; refused before Init.</summary>
        public void GetInitialProps(out MG_VID_PROPS _vidProps, out MG_AUD_PROPS _audProps, out MG_VID_PROPS _vidPropsOpt)
        {
            if (m_objSource == null)
                throw new InvalidOperationException("Preview is not initialised");
            _vidProps = new MG_VID_PROPS();
            _vidProps.nWidth = 720;
            _vidProps.nHeight = 576;
            _vidProps.dblRate = 25;
            _vidPropsOpt = _vidProps;
            _audProps = new MG_AUD_PROPS();
            _audProps.nChannels = 2;
            _audProps.nSamplesPerSec = 48000;
            _audProps.nBitsPerSample = 16;
            MGPLAYOUTLib.CoMGPlayoutClass playout = m_objSource as MGPLAYOUTLib.CoMGPlayoutClass;
            if (playout == null)
                return;
            MGPLAYOUTLib.MG_VID_PROPS vidOut;
            MGPLAYOUTLib.MG_AUD_PROPS audOut;
            playout.GetOutputProps(out vidOut, out audOut);
            _vidProps.nWidth = vidOut.nWidth;
            _vidProps.nHeight = vidOut.nHeight;
            _vidProps.dblRate = vidOut.dblRate;
            _vidPropsOpt = _vidProps;
            _audProps.nChannels = audOut.nChannels;
            _audProps.nSamplesPerSec = audOut.nSamplesPerSec;
            _audProps.nBitsPerSample = audOut.nBitsPerSample;
        }

        /// <summary>Buffers of the muxer and the source: a few frames and 200 ms of audio while started.</summary>
        public void GetBufferingInfo(out MG_MLMUX_BUFFERS _muxBuffers, out MG_MLSOURCE_BUFFERS _srcBuffers)
        {
            _muxBuffers = new MG_MLMUX_BUFFERS();
            _srcBuffers = new MG_MLSOURCE_BUFFERS();
            if (!m_bStarted)
                return;
            _muxBuffers.nFrameBuffers = 4;
            _muxBuffers.nFramesBuffered = 2;
            _muxBuffers.nMsecAudioBuffer = 200;
            _muxBuffers.nMsecAudioBuffered = 100;
            _srcBuffers.nVideoBuffers = 4;
            _srcBuffers.nVideoBuffered = 2;
            _srcBuffers.nVideoBuffersUsed = 1;
            _srcBuffers.nAudioBuffers = 4;
            _srcBuffers.nAudioBuffered = 2;
            _srcBuffers.nAudioBuffersUsed = 1;
        }

        public void SetPreviewDeinterlace(int _nIndex, eMGPreviewDeinterlace _eMode)
        {
            if (!Enum.IsDefined(typeof(eMGPreviewDeinterlace), _eMode))
                throw new ArgumentOutOfRangeException("_eMode");
            m_eDeinterlace = _eMode;
        }

        /// <summary>Pixels cut from each side; all zero: no cropping. Negative sides are refused.</summary>
        public void SetVideoCropping(ref tagRECT _pRect, int _nIndex)
        {
            if (_pRect.left < 0 || _pRect.top < 0 || _pRect.right < 0 || _pRect.bottom < 0)
                throw new ArgumentOutOfRangeException("_pRect");
            m_rcCrop = _pRect;
        }

        public eMGPreviewDeinterlace Deinterlace { get { return m_eDeinterlace; } }
        public tagRECT Cropping { get { return m_rcCrop; } }
    }
}

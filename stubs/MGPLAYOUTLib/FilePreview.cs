// Stand-in for the SDK's MGPLAYOUTLib library: the file preview that CoMGPlayoutClass.CreateFilePreview
// hands back for one playlist entry, with the interfaces the trimmer casts it to. It renders nothing: it
// keeps the in/out points, audio gains, brightness/contrast, colour, cropping, borders and the video
// overrides it is given; its position runs on the clock while it plays (within in/out, looping if told).
// Its state is running or stopped: a paused preview is a still at its position, and reads as stopped.
// ApplyPropsChanges copies what it holds back to its entry. Positions are in 100-ns units, in/out in seconds.
using System;
using System.Diagnostics;

namespace MGPLAYOUTLib
{
    public struct MG_BRIGHT_CONT_PARAM
    {
        public double dblWhiteLevel;
        public double dblBlackLevel;
        public double dblColorGain;
        public double dblBrightness;
        public double dblContrast;
    }

    public struct MG_COLOR_PARAM
    {
        public double dblYlevel;
        public double dblUlevel;
        public double dblVlevel;
        public double dblYGain;
        public double dblUVGain;
    }

    public struct tagRECT
    {
        public int left;
        public int top;
        public int right;
        public int bottom;
    }

    public partial interface IMGObject
    {
        void OverrideInitialVideoProps(ref MG_VID_PROPS _pVidProps);
    }

    public partial interface IMGPlayout
    {
        void CreateFilePreview(int _nIndex, int _hWnd, int _nFlags, ref object _ppPreview);
    }

    public partial interface IMediaSeeking
    {
        void GetCurrentPosition(ref long _lPos);
        void GetDuration(ref long _lDuration);
        void SetPositions(ref long _lStart, int _nStartFlags, ref long _lStop, int _nStopFlags);
    }

    public partial interface IMGFileSource
    {
        void GetInOut(ref double _dblIn, ref double _dblOut, ref double _dblDuration, ref int _bLoop);
        void SetInOut(double _dblIn, double _dblOut, int _bLoop);
    }

    public partial interface IMGAudio
    {
        void SetAudioGain(int _nChannel, double _dblGain, int _nFlags);
        void GetAudioLevel(int _nChannel, ref double _dblLevel);
    }

    public partial interface IMGVideo
    {
        void SetBrightContParam(ref MG_BRIGHT_CONT_PARAM _pParam, int _bUse, int _nFlags);
        void GetBrightContParam(ref MG_BRIGHT_CONT_PARAM _pParam, ref int _bUse);
        void SetColorParam(ref MG_COLOR_PARAM _pParam, int _bUse, int _nFlags);
        void GetColorParam(ref MG_COLOR_PARAM _pParam, ref int _bUse);
        void SetVideoCropping(ref tagRECT _pRect, int _nFlags);
        void GetVideoCropping(ref tagRECT _pRect, ref int _bUse);
        void SetBorders(ref tagRECT _pRect, int _nFlags);
        void GetBorders(ref tagRECT _pRect, ref int _bUse);
    }

    public partial interface IMGPlayer
    {
        void Reinitialize();
    }

    /// <summary>What the trimmer can change on an entry; kept by the entry and copied into each preview.</summary>
    public partial class CFileSettings
    {
        public MG_VID_PROPS m_vidProps;
        public bool m_bVidOverride;
        public int m_bLoop;
        public double[] m_arrGain = { 0, 0 };
        public MG_BRIGHT_CONT_PARAM m_bc = NeutralBC();
        public int m_bUseBC;
        public MG_COLOR_PARAM m_color = NeutralColor();
        public int m_bUseColor;
        public tagRECT m_rcCrop;
        public tagRECT m_rcBorders;

        public static MG_BRIGHT_CONT_PARAM NeutralBC()
        {
            MG_BRIGHT_CONT_PARAM bc = new MG_BRIGHT_CONT_PARAM();
            bc.dblWhiteLevel = 1;
            bc.dblColorGain = 1;
            return bc;
        }

        public static MG_COLOR_PARAM NeutralColor()
        {
            MG_COLOR_PARAM color = new MG_COLOR_PARAM();
            color.dblYGain = 1;
            color.dblUVGain = 1;
            return color;
        }

        public CFileSettings Clone()
        {
            CFileSettings copy = (CFileSettings)MemberwiseClone();
            copy.m_arrGain = (double[])m_arrGain.Clone();
            return copy;
        }
    }

    public partial class CPlaylistEntry
    {
        public CFileSettings m_settings = new CFileSettings();

        /// <summary>The video props the entry plays with: the file's own, or the trimmer's override.</summary>
        public MG_VID_PROPS VidPropsCur { get { return m_settings.m_bVidOverride ? m_settings.m_vidProps : m_vidProps; } }
    }

    public partial class FilePreview : IMGObject, IMediaSeeking, IMGFileSource, IMGAudio, IMGVideo, IMGPlayer
    {
        public const long ONESEC = 10000000;
        readonly object m_csLock = new object();
        readonly CoMGPlayoutClass m_objOwner;
        readonly CPlaylistEntry m_entry;
        readonly Stopwatch m_watch = new Stopwatch();
        eMGState m_eState = eMGState.eMGState_Stopped;
        double m_dblPos;
        double m_dblIn;
        double m_dblOut;
        bool m_bClosed;
        public readonly CFileSettings m_settings;
        public readonly int m_hWnd;

        public FilePreview(CoMGPlayoutClass _objOwner, CPlaylistEntry _entry, int _hWnd)
        {
            m_objOwner = _objOwner;
            m_entry = _entry;
            m_hWnd = _hWnd;
            m_settings = _entry.m_settings.Clone();
            m_dblIn = _entry.m_dblIn;
            m_dblOut = _entry.m_dblOut;
            m_dblPos = m_dblIn;
        }

        public CoMGPlayoutClass Owner { get { return m_objOwner; } }
        public CPlaylistEntry Entry { get { return m_entry; } }
        public double In { get { return m_dblIn; } }
        public double Out { get { return m_dblOut; } }
        public eMGState State { get { lock (m_csLock) { Advance(); return m_eState; } } }

        double End { get { return m_dblOut > m_dblIn ? Math.Min(m_dblOut, m_entry.m_dblDuration) : m_entry.m_dblDuration; } }

        void Check()
        {
            if (m_bClosed)
                throw new InvalidOperationException("The file preview is closed");
        }

        /// <summary>Moves the clock on; at the out point it loops back to the in point or stops there.</summary>
        void Advance()
        {
            if (m_eState != eMGState.eMGState_Running)
                return;
            m_dblPos += m_watch.Elapsed.TotalSeconds;
            m_watch.Restart();
            if (m_dblPos < End)
                return;
            if (m_settings.m_bLoop != 0 && End > m_dblIn)
                m_dblPos = m_dblIn + (m_dblPos - m_dblIn) % (End - m_dblIn);
            else
            {
                m_dblPos = End;
                m_watch.Reset();
                m_eState = eMGState.eMGState_Stopped;
            }
        }

        #region IMGObject
        public void GetInfo(ref MGO_INFO _pInfo)
        {
            lock (m_csLock)
            {
                Advance();
                _pInfo = new MGO_INFO();
                _pInfo.eState = m_eState;
                _pInfo.dblFPS = m_entry.VidPropsCur.dblRate;
            }
        }

        public void Start(int _bContinue)
        {
            lock (m_csLock)
            {
                Check();
                if (m_dblPos >= End)
                    m_dblPos = m_dblIn;
                m_watch.Restart();
                m_eState = eMGState.eMGState_Running;
            }
        }

        public void Pause()
        {
            lock (m_csLock)
            {
                Check();
                Advance();
                m_watch.Reset();
                m_eState = eMGState.eMGState_Stopped;
            }
        }

        public void Stop()
        {
            lock (m_csLock)
            {
                Check();
                m_watch.Reset();
                m_eState = eMGState.eMGState_Stopped;
            }
        }

        public void Close()
        {
            lock (m_csLock)
            {
                m_watch.Reset();
                m_eState = eMGState.eMGState_Stopped;
                m_bClosed = true;
            }
        }

        public bool IsClosed { get { return m_bClosed; } }

        public void GetInitialProps(ref MG_VID_PROPS _pVidProps, ref MG_AUD_PROPS _pAudProps, ref MG_VID_PROPS _pVidPropsCur)
        {
            Check();
            _pVidProps = m_entry.m_vidProps;
            _pAudProps = m_entry.m_audProps;
            _pVidPropsCur = m_settings.m_bVidOverride ? m_settings.m_vidProps : m_entry.m_vidProps;
        }

        /// <summary>Interlace, aspect ratio and keep-aspect mode of the file; the frame size stays the file's.</summary>
        public void OverrideInitialVideoProps(ref MG_VID_PROPS _pVidProps)
        {
            Check();
            if (!Enum.IsDefined(typeof(eMGInterlace), _pVidProps.eInterlace) || !Enum.IsDefined(typeof(eMGKeepAspect), _pVidProps.eKeepAspect)
                || _pVidProps.nAspectX < 0 || _pVidProps.nAspectY < 0)
                throw new ArgumentException("Bad video props");
            MG_VID_PROPS props = m_entry.m_vidProps;
            props.eInterlace = _pVidProps.eInterlace;
            props.eKeepAspect = _pVidProps.eKeepAspect;
            props.nAspectX = _pVidProps.nAspectX;
            props.nAspectY = _pVidProps.nAspectY;
            m_settings.m_vidProps = props;
            m_settings.m_bVidOverride = true;
        }
        #endregion

        #region IMGPlayer
        /// <summary>Opens the file again with the overridden props: stopped at its start.</summary>
        public void Reinitialize()
        {
            lock (m_csLock)
            {
                Check();
                m_watch.Reset();
                m_eState = eMGState.eMGState_Stopped;
                m_dblPos = 0;
            }
        }
        #endregion

        #region IMediaSeeking
        public void GetCurrentPosition(ref long _lPos)
        {
            lock (m_csLock)
            {
                Check();
                Advance();
                _lPos = (long)Math.Round(m_dblPos * ONESEC);
            }
        }

        public void GetDuration(ref long _lDuration)
        {
            Check();
            _lDuration = (long)Math.Round(m_entry.m_dblDuration * ONESEC);
        }

        /// <summary>Seeks to the start time; a time outside the file is refused. The stop time is not used.</summary>
        public void SetPositions(ref long _lStart, int _nStartFlags, ref long _lStop, int _nStopFlags)
        {
            lock (m_csLock)
            {
                Check();
                double dbl = (double)_lStart / ONESEC;
                if (dbl < 0 || dbl > m_entry.m_dblDuration)
                    throw new ArgumentOutOfRangeException("_lStart");
                m_dblPos = dbl;
                if (m_watch.IsRunning)
                    m_watch.Restart();
            }
        }
        #endregion

        #region IMGFileSource
        public void GetInOut(ref double _dblIn, ref double _dblOut, ref double _dblDuration, ref int _bLoop)
        {
            Check();
            _dblIn = m_dblIn;
            _dblOut = m_dblOut;
            _dblDuration = m_entry.m_dblDuration;
            _bLoop = m_settings.m_bLoop;
        }

        /// <summary>An out point at or before the in point (e.g. -1) plays to the end; an in point outside the file is refused.</summary>
        public void SetInOut(double _dblIn, double _dblOut, int _bLoop)
        {
            lock (m_csLock)
            {
                Check();
                if (_dblIn < 0 || _dblIn > m_entry.m_dblDuration)
                    throw new ArgumentOutOfRangeException("_dblIn");
                Advance();
                m_dblIn = _dblIn;
                m_dblOut = _dblOut;
                m_settings.m_bLoop = _bLoop;
                if (m_dblPos < m_dblIn || m_dblPos > End)
                    m_dblPos = m_dblIn;
            }
        }
        #endregion

        #region IMGAudio
        /// <summary>Gain of a channel (0 left, 1 right) in dB.</summary>
        public void SetAudioGain(int _nChannel, double _dblGain, int _nFlags)
        {
            Check();
            if (_nChannel < 0 || _nChannel > 1)
                throw new ArgumentOutOfRangeException("_nChannel");
            m_settings.m_arrGain[_nChannel] = _dblGain;
        }

        /// <summary>Level in dB: -20 dB plus the gain while a file with audio plays, else silence (-100).</summary>
        public void GetAudioLevel(int _nChannel, ref double _dblLevel)
        {
            lock (m_csLock)
            {
                Check();
                if (_nChannel < 0 || _nChannel > 1)
                    throw new ArgumentOutOfRangeException("_nChannel");
                Advance();
                // The level is not measured from the file's sound: it is a fixed -20 dB plus the
                // channel's gain, capped at 0 dB, so a gain of +30 reads 0 and a gain of -10 reads
                // -30.
                _dblLevel = m_eState == eMGState.eMGState_Running && m_entry.m_audProps.nChannels > 0
                    ? Math.Min(0, -20 + m_settings.m_arrGain[_nChannel]) : -100;
            }
        }
        #endregion

        #region IMGVideo
        public void SetBrightContParam(ref MG_BRIGHT_CONT_PARAM _pParam, int _bUse, int _nFlags)
        {
            Check();
            if (_pParam.dblColorGain < 0 || Math.Abs(_pParam.dblBrightness) > 1 || Math.Abs(_pParam.dblContrast) > 1)
                throw new ArgumentOutOfRangeException("_pParam");
            m_settings.m_bc = _pParam;
            m_settings.m_bUseBC = _bUse;
        }

        public void GetBrightContParam(ref MG_BRIGHT_CONT_PARAM _pParam, ref int _bUse)
        {
            Check();
            _pParam = m_settings.m_bc;
            _bUse = m_settings.m_bUseBC;
        }

        public void SetColorParam(ref MG_COLOR_PARAM _pParam, int _bUse, int _nFlags)
        {
            Check();
            if (_pParam.dblYGain < 0 || _pParam.dblUVGain < 0)
                throw new ArgumentOutOfRangeException("_pParam");
            m_settings.m_color = _pParam;
            m_settings.m_bUseColor = _bUse;
        }

        public void GetColorParam(ref MG_COLOR_PARAM _pParam, ref int _bUse)
        {
            Check();
            _pParam = m_settings.m_color;
            _bUse = m_settings.m_bUseColor;
        }

        /// <summary>Pixels cut from each side; all zero: no cropping. Negative sides are refused.</summary>
        public void SetVideoCropping(ref tagRECT _pRect, int _nFlags)
        {
            Check();
            m_settings.m_rcCrop = CheckRect(_pRect);
        }

        public void GetVideoCropping(ref tagRECT _pRect, ref int _bUse)
        {
            Check();
            _pRect = m_settings.m_rcCrop;
            _bUse = IsEmpty(_pRect) ? 0 : 1;
        }

        /// <summary>Pixels of border on each side; all zero: no borders. Negative sides are refused.</summary>
        public void SetBorders(ref tagRECT _pRect, int _nFlags)
        {
            Check();
            m_settings.m_rcBorders = CheckRect(_pRect);
        }

        public void GetBorders(ref tagRECT _pRect, ref int _bUse)
        {
            Check();
            _pRect = m_settings.m_rcBorders;
            _bUse = IsEmpty(_pRect) ? 0 : 1;
        }

        static tagRECT CheckRect(tagRECT rc)
        {
            if (rc.left < 0 || rc.top < 0 || rc.right < 0 || rc.bottom < 0)
                throw new ArgumentOutOfRangeException("_pRect");
            return rc;
        }

        static bool IsEmpty(tagRECT rc) { return rc.left == 0 && rc.top == 0 && rc.right == 0 && rc.bottom == 0; }
        #endregion
    }
}

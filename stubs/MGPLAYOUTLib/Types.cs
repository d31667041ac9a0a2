// Stand-in for the SDK's MGPLAYOUTLib library: its enums, structures, interfaces and event delegates,
// one definition each, carrying every spelling that the samples use (same value where they mean the same).
namespace MGPLAYOUTLib
{
    public enum eMGFCC
    {
        eMGFCC_Default = 0,
        eMGFCC_UYVY = 0x59565955,
        kMGFOURCC_UYVY = 0x59565955,
        eMGFCC_YUY2 = 0x32595559,
        MGFCC_YUV = 0x32595559,
        eMGFCC_RGB24 = 0x32424752,
        eMGFCC_RGB32 = 0x33424752,
        kMGFOURCC_ARGB32 = 0x42475241,
    }

    public enum eMGInterlace
    {
        eMGInterlace_Progressive = 0,
        kMGProgressive = 0,
        MGINT_INTERLACEP = 0,
        eMC_NONE_FIELDS = 0,
        eMGInterlaceNone = 0,
        eMGInterlace_TFF = 1,
        kMGUpperFieldFirst = 1,
        MGINT_INTERLACET = 1,
        eMC_UPPER_FIELD_FIRST = 1,
        eMGInterlaceOdd = 1,
        eMGInterlace_BFF = 2,
        kMGLowerFieldFirst = 2,
        MGINT_INTERLACEB = 2,
        eMC_LOWER_FIELD_FIRST = 2,
        eMGInterlaceEven = 2,
        kMGStereoLeftRight = 3,
        kMGStereoLeftRightI = 4,
        kMGStereoTopBottom = 5,
        kMGStereoTopBottomI = 6,
        eMGInterlaceAuto = 16,
        eMGInterlace2of5Odd = 17,
        eMGInterlace2of5Even = 18,
        eMGInterlace3of5Odd = 19,
        eMGInterlace3of5Even = 20,
        eMGInterlace3of5EvenFrame = 21,
        eMGInterlace3of5OddFrame = 22,
        mgIntNONE = 0,
        eMGInterlaceProgressive = 0,
        mgIntODD = 2,
        eMGInterlaceTFF = 1,
        mgIntEVEN = 1,
        eMGInterlaceBFF = 2,
        eMGInterlaceIgnore = 32,
    }

    public enum eMGKeepAspect
    {
        eMGKeepAspect_Off = 0,
        kMGDoNotKeepAspect = 0,
        eMGKeepAspect_LetterBox = 1,
        eMC_PILLAR_BOXING = 1,
        eMGKeepAspect_Crop = 2,
        eMGKeepAspect_AnamorphLetterBox = 3,
        eMGKeepAspectAuto = 16,
        eMGKeepAspectBL = 17,
        eMGKeepAspectCenter = 18,
        eMGKeepAspectTL = 19,
        eMGKeepAspectOff = 0,
        eMGKeepAspectOnLetterbox = 1,
        eMGKeepAspectOnPanScan = 2,
        eMGKeepAspectOnZoom = 4,
    }

    public enum eMGState
    {
        eMGState_Empty = 0,
        eMGState_Stopped = 1,
        eMGStateStopped = 1,
        MGST_STOPPED = 1,
        eMGState_IN_PAUSE = 2,
        MGST_PAUSED = 2,
        eMS_STATE_PAUSED = 2,
        eMGState_Running = 3,
        MGST_PLAYING = 3,
        eMS_STATE_RUNNING = 3,
        eMGStateIdle = 1,
        MGStatePaused = 2,
        eMGState_Paused = 2,
        eMGState_Playing = 3,
    }

    /// <summary>What an event's extra parameter names: a playlist index, or the list itself.</summary>
    public enum eMGItemType
    {
        kMGItemList = -1,
    }

    public enum eMGListMode
    {
        kMGListSingleBuffering = 0,
        kMGListDoubleBuffering = 1,
        MGListRealtime = 0,
        MGListDoubleBuffer = 1,
        eML_MODE_REPEAT_ALL = 2,
    }

    public enum eMGPlayingMode
    {
        MG_PM_AVAILABLE_SOURCES = 0,
        eMP_MODE_NORMAL = 0,
        mgPlayingModeLoop = 1,
        MGP_PM_LOOPALL = 1,
    }

    public enum eMGCaptureFields
    {
        FIELDS_AUTO = 0,
    }

    public struct MG_VID_PROPS
    {
        public eMGFCC fccType;
        public int nWidth;
        public int nHeight;
        public int nAspectX;
        public int nAspectY;
        public double dblRate;
        public eMGInterlace eInterlace;
        public eMGKeepAspect eKeepAspect;
    }

    public struct MG_AUD_PROPS
    {
        public int nChannels;
        public int nBitsPerSample;
        public int nSamplesPerSec;
    }

    public struct MGO_INFO
    {
        public eMGState eState;
        public double dblFPS;
    }

    public struct MG_VID_QUALITY
    {
        public double dblAvgFrameRate;
        public double dblFramesDrawn;
        public double dblJitter;
        public double dblAvgSyncOffset;
        public double dblDevSyncOffset;
        public double dblFramesDroppedInRenderer;
    }

    public struct MG_AUD_QUALITY
    {
        public int nBufferDuration;
        public int nBreakCount;
        public int nDiscontinuities;
        public int nSilenceDup;
        public int nMode;
        public int nBufferFullness;
    }

    public delegate void IMGPlayoutEvents_OnEventEventHandler(int _lEventCode, int _lParam1, int _lParam2, int _lExtParam);
    public delegate void IMGPlayoutEvents_OnPlaylistTagEventHandler(int nListIndex, double dblTime, string bsTagString);
    public delegate void IMGPlayoutEvents_OnCreateObjectEventHandler(string _bsFileName, object _pMGObject);
    public delegate void IMGPlayoutEvents_OnDestroyObjectEventHandler(string _bsFileName, object _pMGObject);

    /// <summary>What every object of the library does (the playout, the file previews).</summary>
    public partial interface IMGObject
    {
        void GetInfo(ref MGO_INFO _pInfo);
        void Start(int _bContinue);
        void Pause();
        void Stop();
        void Close();
        void GetInitialProps(ref MG_VID_PROPS _pVidProps, ref MG_AUD_PROPS _pAudProps, ref MG_VID_PROPS _pVidPropsCur);
    }

    /// <summary>The playlist side of the playout, as the dialogs that are handed it see it.</summary>
    public partial interface IMGPlayout : IMGObject
    {
        void SetTargetFile(int _nIndex);
        void GetFileName(int _nIndex, ref string _bsFileName);
    }
}

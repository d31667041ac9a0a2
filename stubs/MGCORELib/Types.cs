// Stand-in for the SDK's MGCORELib library: its enums and structures, one definition each, carrying
// every spelling that the samples use (same value where they mean the same). The buffer structures
// MG_MLMUX_BUFFERS and MG_MLSOURCE_BUFFERS are defined here only; the capture stand-in uses these.
namespace MGCORELib
{
    public enum eMGDeviceType
    {
        MGC_DEVTYPE_Video = 0,
        MG_DTYPE_VIDEO_OUT = 0,
        MGC_DEVTYPE_Audio = 1,
        MG_DTYPE_AUDIO = 1,
    }

    public enum eMGState
    {
        MGS_Empty = 0,
        MG_STATE_NONE = 0,
        MGS_Stopped = 1,
        MGS_Paused = 2,
        MGS_Running = 3,
    }

    /// <summary>Which objects the object list counts: all of them, or the ones others take media from.</summary>
    public enum eMGObjectsCategory
    {
        kObjCatAll = 0,
        kObjCatMGSink = 1,
    }

    public struct MGO_INFO
    {
        public eMGState eState;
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

    public struct MG_MLMUX_BUFFERS
    {
        public int nFrameBuffers;
        public int nFramesBuffered;
        public int nFramesDropped;
        public int nFramesDubbed;
        public int nMsecAudioBuffer;
        public int nMsecAudioBuffered;
    }

    public struct MG_MLSOURCE_BUFFERS
    {
        public int nVideoBuffers;
        public int nVideoBuffered;
        public int nVideoBuffersUsed;
        public int nAudioBuffers;
        public int nAudioBuffered;
        public int nAudioBuffersUsed;
    }
}

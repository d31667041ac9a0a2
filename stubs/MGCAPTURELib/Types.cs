// Stand-in for the SDK's MGCAPTURELib library: its enums and structures, one definition each,
// carrying every spelling that the samples use (same value where they mean the same).
namespace MGCAPTURELib
{
    /// <summary>The property page to show: the file format (multiplexer), the video or the audio codec.</summary>
    public enum eMGC_Type
    {
        MGC_Capture = 0,
        eMGCForceVMuxProperty = 0,
        MOBLIN_MUX_FILTER = 0,
        MGC_Video = 1,
        eMGCForceVCodecProperty = 1,
        MOBLIN_VIDEO_FILTER = 1,
        MGC_Audio = 2,
        eMGCForceACodecProperty = 2,
        MOBLIN_AUDIO_FILTER = 2,
    }

    /// <summary>The switch of EnableVideo/EnableAudio.</summary>
    public enum eMGCaptureState
    {
        CAPTURE_OFF = 0,
        CAPTURE_ON = 1,
    }

    public enum eMGState
    {
        MGS_Empty = 0,
        MGS_Stopped = 1,
        MGS_Paused = 2,
        MGS_Running = 3,
    }

    public struct MGO_INFO
    {
        public eMGState eState;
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
        /// <summary>Time recorded into the current file (pauses left out).</summary>
        public MG_TIMECODE currentDuration;
        /// <summary>Time recorded since Start, over all files.</summary>
        public MG_TIMECODE totalDuration;
    }
}

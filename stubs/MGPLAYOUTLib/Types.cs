// Stand-in for the SDK's MGPLAYOUTLib library: its enums and structures, one definition each,
// carrying every spelling that the samples use.
namespace MGPLAYOUTLib
{
    public enum eMGFCC
    {
        eMGFCC_Default = 0,
        eMGFCC_UYVY = 0x59565955,
        eMGFCC_YUY2 = 0x32595559,
        eMGFCC_RGB24 = 0x32424752,
        eMGFCC_RGB32 = 0x33424752,
    }

    public enum eMGInterlace
    {
        eMGInterlace_Progressive = 0,
        eMGInterlace_TFF = 1,
        eMGInterlace_BFF = 2,
    }

    public enum eMGKeepAspect
    {
        eMGKeepAspect_Off = 0,
        eMGKeepAspect_LetterBox = 1,
        eMGKeepAspect_Crop = 2,
        eMGKeepAspect_AnamorphLetterBox = 3,
    }

    public enum eMGState
    {
        eMGState_Empty = 0,
        eMGState_Stopped = 1,
        eMGState_IN_PAUSE = 2,
        eMGState_Running = 3,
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
    }
}

// Stand-in for the SDK's MGLIVESOURCELib library: its enums and structures beside 007's four enums
// (eMGFCC, eMGFilterType, eMGInterlace, eMGKeepAspect, compiled in from 007). One definition each,
// carrying every spelling that the samples use; spellings that mean the same thing share a value.
namespace MGLIVESOURCELib
{
    public enum eMGDeviceType
    {
        eMGLS_DT_Video = 0,
        eMediaVideoSource = 0,
        eMGDeviceType_VFW = 0,
        eMGDT_Video = 0,
        mgVideoCaptureDevice = 0,
        eMGLS_DT_Audio = 1,
        eMediaAudioSource = 1,
        eMGDeviceType_DSound = 1,
        eMGDT_Audio = 1,
        mgAudioCaptureDevice = 1,
        eMGLS_DT_Audio2 = 2,
        eMediaAudioSource2 = 2,
        eMGDeviceType_DSound2 = 2,
        mgAudioCaptureDevice2 = 2,
        eMGLS_DT_Audio3 = 3,
        eMediaAudioSource3 = 3,
        eMGDeviceType_DSound3 = 3,
        mgAudioCaptureDevice3 = 3,
        /// <summary>A device kind of its own (not the video capture device); the stand-in lists none.</summary>
        DEVICE_CAPTURING = 4,
    }

    public enum eMGCaptureFields
    {
        eCaptureBothFields = 0,
        eCaptureOddField = 1,
        CAPTURE_FIELDS_ODD = 1,
        eCaptureEvenField = 2,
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
        public int nFramesBuffered;
        public int nFrameBuffers;
        public int nFramesDropped;
        public int nFramesDubbed;
        public int nMsecAudioBuffered;
        public int nMsecAudioBuffer;
    }

    public struct MG_MLSOURCE_BUFFERS
    {
        public int nFramesBuffered;
        public int nFrameBuffers;
        public int nMsecAudioBuffered;
        public int nMsecAudioBuffer;
    }
}

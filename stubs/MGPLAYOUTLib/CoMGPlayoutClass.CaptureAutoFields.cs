// Stand-in for the SDK's MGPLAYOUTLib library: the frame capture as 010 (VB) calls it, without the
// fields argument (automatic fields).
namespace MGPLAYOUTLib
{
    public partial class CoMGPlayoutClass
    {
        public void CaptureVideoFrame(ref int _hBitmap) { CaptureVideoFrame(ref _hBitmap, eMGCaptureFields.FIELDS_AUTO); }
    }
}

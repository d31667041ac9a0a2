// Stand-in for the SDK's MLGRABBERLib library: completes 008's interop file so that
// `new CoMLGrabberClass()` is a plain managed object (no COM here). The grabber keeps the callback it
// is given and raises OnSampleData (through its creator's SynchronizationContext) for each sample the
// object it is plugged into delivers. Frames as GDI bitmap handles are always 0 (no frame) here.
using System;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;

namespace MLGRABBERLib
{
    public interface CoMLGrabber : IMLGrabber, IMLGrabberEvents_Event
    {
    }

    public interface IMLGrabberEvents_Event
    {
        event IMLGrabberEvents_OnSampleDataEventHandler OnSampleData;
    }

    public partial class CoMLGrabberClass
    {
        readonly SynchronizationContext m_context = SynchronizationContext.Current;
        object m_objCallback;
        long m_rtLastTime;
        int m_nLastMediaTime;

        public virtual void SetCallback(object _pCallback)
        {
            if (_pCallback == null)
                throw new ArgumentNullException("_pCallback");
            m_objCallback = _pCallback;
        }

        public virtual void ResetCallback() { m_objCallback = null; }

        public virtual void GetVideoProps(out tagPicProps _pPicProps) { _pPicProps = new tagPicProps(); }

        public virtual void CaptureVideoFrame(out int _phBitmap, int _nFields) { _phBitmap = 0; }

        public virtual void GetAudioProps(out int _pnChannels, out int _pnSampleRate, out int _pnBits)
        {
            _pnChannels = 2;
            _pnSampleRate = 48000;
            _pnBits = 16;
        }

        public virtual void GetLastFrameTime(out long _prtTime, out int _pnMediaTime)
        {
            _prtTime = m_rtLastTime;
            _pnMediaTime = m_nLastMediaTime;
        }

        /// <summary>Called by the object the grabber is plugged into, once per sample (no data here).</summary>
        public void Deliver(double _dblTime, int _nMediaTime)
        {
            m_rtLastTime = (long)(_dblTime * 10000000);
            m_nLastMediaTime = _nMediaTime;
            IMLGrabberEvents_OnSampleDataEventHandler fn = OnSampleData;
            if (fn == null)
                return;
            if (m_context != null)
                m_context.Post(delegate { fn(_dblTime, _nMediaTime, 0, 0, 0); }, null);
            else
                fn(_dblTime, _nMediaTime, 0, 0, 0);
        }
    }
}

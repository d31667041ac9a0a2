// Stand-in for the SDK's MGCORELib library: the preview calls that 001's main window makes beside the
// rest (audio switch and volume read back, render statistics). Nothing is rendered: while started the
// statistics count the frames that a 25 fps renderer would have drawn.
using System;
using System.Diagnostics;

namespace MGCORELib
{
    public partial class CoMGPreviewClass
    {
        readonly Stopwatch m_watchRender = new Stopwatch();

        public void IsAudioEnabled(int _nIndex, ref int _bEnabled) { _bEnabled = m_bAudio; }

        public void GetAudioVolume(int _nIndex, int _nChannel, ref double _dblVolume)
        {
            if (_nChannel < 0)
                throw new ArgumentOutOfRangeException("_nChannel");
            _dblVolume = Volume(_nChannel);
        }

        public void GetVideoQuality(out MG_VID_QUALITY _vidQuality)
        {
            if (m_bStarted && !m_watchRender.IsRunning)
                m_watchRender.Start();
            if (!m_bStarted)
                m_watchRender.Reset();
            _vidQuality = new MG_VID_QUALITY();
            _vidQuality.dblAvgFrameRate = m_bStarted ? 25 : 0;
            _vidQuality.dblFramesDrawn = Math.Floor(m_watchRender.Elapsed.TotalSeconds * 25);
        }

        public void GetAudioQuality(out MG_AUD_QUALITY _audQuality)
        {
            _audQuality = new MG_AUD_QUALITY();
            _audQuality.nBufferDuration = m_bStarted && m_bAudio != 0 ? 200 : 0;
            _audQuality.nBufferFullness = m_bStarted && m_bAudio != 0 ? 100 : 0;
        }
    }
}

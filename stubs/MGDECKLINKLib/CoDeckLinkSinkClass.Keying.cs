// Stand-in for the SDK's MGDECKLINKLib library: keying of the DeckLink sink (alpha blending of the
// output over a video input of the card). Nothing is keyed here: the sink keeps the mode, level and
// input it is told and reports them back; keying needs an opened sink.
using System;

namespace MGDECKLINKLib
{
    public enum eMGDeckLinkVidInput
    {
        eMGDeckLinkVidInput_SDI = 0,
        eMGDeckLinkVidInput_HDMI = 1,
        eMGDeckLinkVidInput_Component = 2,
        eMGDeckLinkVidInput_Composite = 3,
        eMGDeckLinkVidInput_SVideo = 4,
    }

    public partial class CoDeckLinkSinkClass
    {
        int m_nAlphaMode = -1;
        int m_nAlphaLevel = 255;
        eMGDeckLinkVidInput m_eVideoInput;

        void CheckOpen()
        {
            if (m_objSource == null)
                throw new InvalidOperationException("Sink not initialized");
        }

        /// <summary>0: internal keying, 1: external keying (-1 when off).</summary>
        public int AlphaBlendModeOn
        {
            get { return m_nAlphaMode; }
            set
            {
                CheckOpen();
                if (value < 0 || value > 1)
                    throw new ArgumentOutOfRangeException("value");
                m_nAlphaMode = value;
            }
        }

        public void AlphaBlendModeOff()
        {
            CheckOpen();
            m_nAlphaMode = -1;
        }

        public int AlphaLevel
        {
            get { return m_nAlphaLevel; }
            set
            {
                if (value < 0 || value > 255)
                    throw new ArgumentOutOfRangeException("value");
                m_nAlphaLevel = value;
            }
        }

        public eMGDeckLinkVidInput VideoInput
        {
            get { return m_eVideoInput; }
            set
            {
                CheckOpen();
                if (!Enum.IsDefined(typeof(eMGDeckLinkVidInput), value))
                    throw new ArgumentOutOfRangeException("value");
                m_eVideoInput = value;
            }
        }

        public void Stop()
        {
            CheckOpen();
            m_bRunning = false;
        }
    }
}

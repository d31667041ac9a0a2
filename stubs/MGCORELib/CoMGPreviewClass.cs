// Stand-in for the SDK's MGCORELib library: the preview object as a plain managed class (no COM here).
// There is no renderer: it keeps the window, switches and source it is given and reports them back.
using System;

namespace MGCORELib
{
    public class CoMGPreviewClass
    {
        int m_nWindow;
        int m_bVideo = 1;
        int m_bAudio = 1;
        int m_bKeepAspect;
        object m_objSource;
        string m_sName;
        bool m_bStarted;

        public void SetOutputWindow(int _nIndex, int _hWnd, int _hWndNotify) { m_nWindow = _hWnd; }
        public void EnableVideo(int _nIndex, int _bEnable) { m_bVideo = _bEnable; }
        public void EnableAudio(int _nIndex, int _bEnable) { m_bAudio = _bEnable; }
        public void KeepAspect(int _nIndex, int _bKeep) { m_bKeepAspect = _bKeep; }

        /// <summary>Joins the preview to its source object; a missing source is refused.</summary>
        public void Init(object _pSource, string _sName)
        {
            if (_pSource == null)
                throw new ArgumentNullException("_pSource");
            m_objSource = _pSource;
            m_sName = _sName;
        }

        public void Start(int _nFlags)
        {
            if (m_objSource == null)
                throw new InvalidOperationException("Preview has no source");
            m_bStarted = true;
        }

        public bool IsStarted { get { return m_bStarted; } }
        public object Source { get { return m_objSource; } }
        public int Window { get { return m_nWindow; } }
    }
}

// Stand-in for the SDK's MGCORELib library: the preview object as a plain managed class (no COM here).
// There is no renderer: it keeps the window, switches, output devices, volumes and source it is given
// and reports them back. Output devices are the preview-video and audio-out lines of stubs/hardware.txt.
using System;
using System.Collections.Generic;
using StubSupport;

namespace MGCORELib
{
    public partial class CoMGPreviewClass
    {
        int m_nWindow;
        int m_bVideo = 1;
        int m_bAudio = 1;
        int m_bKeepAspect;
        object m_objSource;
        string m_sName;
        bool m_bStarted;
        int m_nStartFlags;
        int m_bFullScreen;
        string m_sVideoDevice;
        string m_sAudioDevice;
        readonly Dictionary<int, double> m_mapVolume = new Dictionary<int, double>();

        public void SetOutputWindow(int _nIndex, int _hWnd, int _hWndNotify) { m_nWindow = _hWnd; }
        public void EnableVideo(int _nIndex, int _bEnable) { m_bVideo = _bEnable; }
        public void EnableAudio(int _nIndex, int _bEnable) { m_bAudio = _bEnable; }
        public void KeepAspect(int _nIndex, int _bKeep) { m_bKeepAspect = _bKeep; }

        static string DeviceKind(eMGDeviceType _eType)
        {
            switch (_eType)
            {
                case eMGDeviceType.MGC_DEVTYPE_Video: return "preview-video";
                case eMGDeviceType.MGC_DEVTYPE_Audio: return "audio-out";
            }
            throw new ArgumentException("Bad device type: " + _eType);
        }

        public void GetAvailableDeviceCount(out int _nCount, eMGDeviceType _eType)
        {
            _nCount = StubHardware.Devices(DeviceKind(_eType)).Count;
        }

        public void GetDeviceName(int _nIndex, out string _sName, eMGDeviceType _eType)
        {
            List<StubDevice> arrDevices = StubHardware.Devices(DeviceKind(_eType));
            if (_nIndex < 0 || _nIndex >= arrDevices.Count)
                throw new ArgumentOutOfRangeException("_nIndex");
            _sName = arrDevices[_nIndex].Name;
        }

        /// <summary>Chooses the output device; a name that is not listed is refused.</summary>
        public void SetDevice(string _sName, eMGDeviceType _eType)
        {
            string sName = StubHardware.Find(DeviceKind(_eType), _sName).Name;
            if (_eType == eMGDeviceType.MGC_DEVTYPE_Video)
                m_sVideoDevice = sName;
            else
                m_sAudioDevice = sName;
        }

        /// <summary>Joins the preview to its source object; a missing source is refused.</summary>
        public void Init(object _pSource, string _sName)
        {
            if (_pSource == null)
                throw new ArgumentNullException("_pSource");
            m_objSource = _pSource;
            m_sName = _sName;
            StubObjects.Publish(this, _sName ?? "", "video+audio", "MGPreview", false);
        }

        public void Start(int _nFlags)
        {
            if (m_objSource == null)
                throw new InvalidOperationException("Preview has no source");
            m_bStarted = true;
            m_nStartFlags = _nFlags;
            StubObjects.Publish(this, m_sName ?? "", "video+audio", "MGPreview", true);
        }

        /// <summary>Switches a set-up preview to another source; a missing source is refused.</summary>
        public void ConnectToObject(object _pSource)
        {
            if (_pSource == null)
                throw new ArgumentNullException("_pSource");
            if (m_objSource == null)
                throw new InvalidOperationException("Preview is not initialised");
            m_objSource = _pSource;
        }

        public void GetInfo(out MGO_INFO _pInfo)
        {
            _pInfo = new MGO_INFO();
            _pInfo.eState = m_objSource == null ? eMGState.MGS_Empty : (m_bStarted ? eMGState.MGS_Running : eMGState.MGS_Stopped);
        }

        /// <summary>Stops the preview and lets go of its source; it is empty again.</summary>
        public void Close()
        {
            m_bStarted = false;
            m_objSource = null;
            m_bFullScreen = 0;
            StubObjects.Remove(this);
        }

        public void SetAudioVolume(int _nIndex, int _nChannel, double _dblVolume)
        {
            if (_dblVolume < 0 || _dblVolume > 1)
                throw new ArgumentOutOfRangeException("_dblVolume");
            m_mapVolume[_nChannel] = _dblVolume;
        }

        public void FullScreen(int _nIndex, int _bFull)
        {
            if (!m_bStarted)
                throw new InvalidOperationException("Preview is not running");
            m_bFullScreen = _bFull != 0 ? 1 : 0;
        }

        public void IsFullScreen(int _nIndex, out int _bFull) { _bFull = m_bFullScreen; }

        public bool IsStarted { get { return m_bStarted; } }
        public int StartFlags { get { return m_nStartFlags; } }
        public object Source { get { return m_objSource; } }
        public int Window { get { return m_nWindow; } }
        public bool VideoEnabled { get { return m_bVideo != 0; } }
        public bool AudioEnabled { get { return m_bAudio != 0; } }
        public bool KeepsAspect { get { return m_bKeepAspect != 0; } }
        public string VideoDevice { get { return m_sVideoDevice; } }
        public string AudioDevice { get { return m_sAudioDevice; } }
        public double Volume(int _nChannel) { double dbl; return m_mapVolume.TryGetValue(_nChannel, out dbl) ? dbl : 1.0; }
    }
}

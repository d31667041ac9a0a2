// Stand-in for the SDK's MGDECKLINKLib library: the DeckLink sink as a plain managed class (no COM here).
// Devices and their lines come from the hardware list (stubs/hardware.txt, kind decklink-out for
// outputs, decklink-in for inputs); an unknown device or line is refused.
using System;
using System.Collections.Generic;
using StubSupport;

namespace MGDECKLINKLib
{
    public enum eMGDeviceType
    {
        eMGDeviceType_Output = 0,
        MGDEV_DECKLINK = 0,
        MG_SM_DECKLINK = 0,
        eMGD_OUTPUT = 0,
        eMGDT_DeckLink = 0,
        eMGDeviceType_Sink = 0,
        eMGDeviceType_Input = 1,
    }

    public partial class CoDeckLinkSinkClass
    {
        StubDevice m_device;
        int m_nLine = -1;
        object m_objSource;
        bool m_bRunning;

        static string Kind(eMGDeviceType _eType)
        {
            return _eType == eMGDeviceType.eMGDeviceType_Output ? "decklink-out" : "decklink-in";
        }

        public void GetAvailableDeviceCount(out int _nCount, eMGDeviceType _eType)
        {
            _nCount = StubHardware.Devices(Kind(_eType)).Count;
        }

        public void GetDeviceName(int _nIndex, out string _sName, eMGDeviceType _eType)
        {
            List<StubDevice> arrDevices = StubHardware.Devices(Kind(_eType));
            if (_nIndex < 0 || _nIndex >= arrDevices.Count)
                throw new ArgumentOutOfRangeException("_nIndex");
            _sName = arrDevices[_nIndex].Name;
        }

        public void SetDevice(string _sName, eMGDeviceType _eType)
        {
            m_device = StubHardware.Find(Kind(_eType), _sName);
            m_nLine = -1;
        }

        public void GetLinesCount(out int _nCount, eMGDeviceType _eType)
        {
            _nCount = Device.Lines.Length;
        }

        public void GetLineName(int _nIndex, out string _sName, eMGDeviceType _eType)
        {
            if (_nIndex < 0 || _nIndex >= Device.Lines.Length)
                throw new ArgumentOutOfRangeException("_nIndex");
            _sName = Device.Lines[_nIndex];
        }

        public void SetLine(int _nIndex, eMGDeviceType _eType)
        {
            if (_nIndex < 0 || _nIndex >= Device.Lines.Length)
                throw new ArgumentOutOfRangeException("_nIndex");
            m_nLine = _nIndex;
        }

        StubDevice Device
        {
            get
            {
                if (m_device == null)
                    throw new InvalidOperationException("No device set");
                return m_device;
            }
        }

        /// <summary>Joins the sink to its source; it needs a device and a line set first.</summary>
        public void Init(object _pSource, string _sName)
        {
            if (_pSource == null)
                throw new ArgumentNullException("_pSource");
            if (m_nLine < 0)
                throw new InvalidOperationException("No output line set");
            m_objSource = _pSource;
        }

        public void Start(int _nFlags)
        {
            if (m_objSource == null)
                throw new InvalidOperationException("Sink not initialized");
            m_bRunning = true;
        }

        /// <summary>Lets go of the source; a sink with nothing open stays as it is.</summary>
        public void Close()
        {
            m_objSource = null;
            m_bRunning = false;
        }

        public bool IsRunning { get { return m_bRunning; } }
        public string DeviceName { get { return m_device == null ? null : m_device.Name; } }
        public int Line { get { return m_nLine; } }
    }
}

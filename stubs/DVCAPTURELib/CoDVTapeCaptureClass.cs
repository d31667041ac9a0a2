// Stand-in for the SDK's DVCAPTURELib library: the DV tape output (a DV deck on IEEE 1394) as a plain
// managed class. The decks are the "dv" lines of stubs/hardware.txt; nothing is sent to them: the object
// keeps the deck, source and run state it is told and reports them back.
using System;
using System.Collections.Generic;
using StubSupport;

namespace DVCAPTURELib
{
    public partial class CoDVTapeCapture : CoDVTapeCaptureClass
    {
    }

    public partial class CoDVTapeCaptureClass
    {
        string m_sDevice;
        object m_objSource;
        string m_sName;
        bool m_bStarted;

        public void GetAvailableDeviceCount(out int _pnCount) { _pnCount = StubHardware.Devices("dv").Count; }

        public void GetDeviceName(int _nIndex, out string _pbsName)
        {
            List<StubDevice> arrDevices = StubHardware.Devices("dv");
            if (_nIndex < 0 || _nIndex >= arrDevices.Count)
                throw new ArgumentOutOfRangeException("_nIndex");
            _pbsName = arrDevices[_nIndex].Name;
        }

        public void SelectDevice(string _bsName)
        {
            StubHardware.Find("dv", _bsName);
            m_sDevice = _bsName;
        }

        /// <summary>Joins the output to its source; a deck must be selected (the first one is taken when
        /// there is one and none was chosen).</summary>
        public void Init(object _pSource, string _bsName)
        {
            if (_pSource == null)
                throw new ArgumentNullException("_pSource");
            if (m_sDevice == null)
            {
                List<StubDevice> arrDevices = StubHardware.Devices("dv");
                if (arrDevices.Count == 0)
                    throw new InvalidOperationException("No DV device available");
                m_sDevice = arrDevices[0].Name;
            }
            m_objSource = _pSource;
            m_sName = _bsName;
        }

        public void Start(int _nFlags)
        {
            if (m_objSource == null)
                throw new InvalidOperationException("DV output is not initialized");
            m_bStarted = true;
        }

        public void Stop() { m_bStarted = false; }

        public void Close()
        {
            m_bStarted = false;
            m_objSource = null;
        }

        public string Device { get { return m_sDevice; } }
        public object Source { get { return m_objSource; } }
        public string Name { get { return m_sName; } }
        public bool IsStarted { get { return m_bStarted; } }
    }
}

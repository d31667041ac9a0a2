// Stand-in for the SDK's MGDECKLINKLib library: what the two WPF programs (003, 007's LiveSource_WPF) call.
// CoDeckLinkSink is the coclass's interface: 003 holds a CoDeckLinkSinkClass in it and calls with ref,
// 007 creates it with new and calls with out (the extensions below). The ComImport/CoClass attributes
// only let the compiler turn `new CoDeckLinkSink()` into `new CoDeckLinkSinkClass()`; the object is the
// plain managed sink.
using System.Runtime.InteropServices;

namespace MGDECKLINKLib
{
    /// <summary>The object calls of the sink.</summary>
    public partial interface IMGObject
    {
        void Init(object _pSource, string _sName);
        void Start(int _nFlags);
        void Close();
    }

    [ComImport, Guid("3a4af109-9d05-453f-9af2-632c648e0423"), CoClass(typeof(CoDeckLinkSinkClass))]
    public partial interface CoDeckLinkSink
    {
        void GetAvailableDeviceCount(ref int _nCount, eMGDeviceType _eType);
        void GetDeviceName(int _nIndex, ref string _sName, eMGDeviceType _eType);
        void SetDevice(string _sName, eMGDeviceType _eType);
        void GetLinesCount(ref int _nCount, eMGDeviceType _eType);
        void GetLineName(int _nIndex, ref string _sName, eMGDeviceType _eType);
        void SetLine(int _nIndex, eMGDeviceType _eType);
    }

    public partial class CoDeckLinkSinkClass : CoDeckLinkSink, IMGObject
    {
        void CoDeckLinkSink.GetAvailableDeviceCount(ref int _nCount, eMGDeviceType _eType) { GetAvailableDeviceCount(out _nCount, _eType); }
        void CoDeckLinkSink.GetDeviceName(int _nIndex, ref string _sName, eMGDeviceType _eType) { GetDeviceName(_nIndex, out _sName, _eType); }
        void CoDeckLinkSink.GetLinesCount(ref int _nCount, eMGDeviceType _eType) { GetLinesCount(out _nCount, _eType); }
        void CoDeckLinkSink.GetLineName(int _nIndex, ref string _sName, eMGDeviceType _eType) { GetLineName(_nIndex, out _sName, _eType); }
    }

    /// <summary>The same calls with out, as 007 makes them on CoDeckLinkSink.</summary>
    public static partial class CoDeckLinkSinkOutCalls
    {
        public static void GetAvailableDeviceCount(this CoDeckLinkSink _sink, out int _nCount, eMGDeviceType _eType) { _nCount = 0; _sink.GetAvailableDeviceCount(ref _nCount, _eType); }
        public static void GetDeviceName(this CoDeckLinkSink _sink, int _nIndex, out string _sName, eMGDeviceType _eType) { _sName = null; _sink.GetDeviceName(_nIndex, ref _sName, _eType); }
        public static void GetLinesCount(this CoDeckLinkSink _sink, out int _nCount, eMGDeviceType _eType) { _nCount = 0; _sink.GetLinesCount(ref _nCount, _eType); }
        public static void GetLineName(this CoDeckLinkSink _sink, int _nIndex, out string _sName, eMGDeviceType _eType) { _sName = null; _sink.GetLineName(_nIndex, ref _sName, _eType); }
    }
}

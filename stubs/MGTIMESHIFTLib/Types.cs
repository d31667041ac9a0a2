// Stand-in for the SDK's MGTIMESHIFTLib library: its enums, the clock-time struct and the interfaces of the
// time-shift sink and recorder. The samples spell some members differently: each enum carries every
// spelling, with one value where they mean the same. CoTSESink / CoTSERecorder are the interfaces that
// the coclasses CoTSESinkClass / CoTSERecorderClass implement (callers hold either).
namespace MGTIMESHIFTLib
{
    public enum eTimeShiftUnits
    {
        eTSS_MB = 0,
        eTSS_Seconds = 1,
        eTimeShiftUnits_Seconds = 1,
    }

    public enum eTimeShiftFile
    {
        eTSF_AVI = 0,
        eTimeShiftFile_AVI_AVI = 0,
        eTSF_ASF = 1,
        eTimeShiftFile_ASF_ASF = 1,
    }

    /// <summary>State of a recorder: stopped (finished or never started) or running.</summary>
    public enum eMGState
    {
        eMGSTATE_NONE = 0,
        eMGState_Stopped = 0,
        eMGState_Running = 1,
    }

    /// <summary>A clock time of the buffer (today).</summary>
    public struct MG_DATETIME
    {
        public int nHour;
        public int nMinute;
        public int nSecond;
    }

    public partial interface ITSESink
    {
        void Init(object _pSource, string _sName);
        void Start(int _bStart);
        void Stop();
        void Close();
        void GetVideoCodecCount(ref int _nCount);
        void GetVideoCodecName(int _nIndex, ref string _sName);
        void GetVideoCodec(ref string _sName);
        void SetVideoCodec(string _sName);
        void SetDMOCodecProps(int _nBitrate, string _sProps);
        void ShowVideoCodecProps(int _hWnd);
        void SetMemoryBufferSize(int _nBytes);
        void SetStorageParam(double _dblMaxStorage, double _dblMinStorage, eTimeShiftUnits _eUnits);
        void SetFileName(string _sFileName, int _nFlags);
        void GetRecordedDuration(ref double _dblDuration);
        void GetAvailableTimes(ref MG_DATETIME _pTimeStart, ref MG_DATETIME _pTimeStop);
        void AddTSEVirtualSource(string _sName, double _dblOffset);
        void RemoveTSEVirtualSource(string _sName);
        void SetTSEVirtualSourceOffset(string _sName, double _dblOffset);
        void GetTSEVirtualSourceOffset(string _sName, ref double _dblOffset, ref MG_DATETIME _pTime);
        void RecordBuffer2(eTimeShiftFile _eFile, string _sFileName, string _sProfile, int _bRecompress, double _dblOffset, double _dblDuration, ref CoTSERecorder _pRecorder);
        void RecordBufferByTime(eTimeShiftFile _eFile, string _sFileName, string _sProfile, int _bRecompress, ref MG_DATETIME _pTimeStart, double _dblDuration, ref CoTSERecorder _pRecorder);
    }

    public partial interface CoTSESink : ITSESink { }

    public partial interface ITSERecorder
    {
        void GetProgress(ref eMGState _eState, ref double _dblStartPos, ref double _dblStopPos, ref double _dblCurPos);
        void StopRecording();
        void UpdateStopPos(double _dblDuration);
    }

    public partial interface CoTSERecorder : ITSERecorder { }
}

// Stand-in for the SDK's MGTIMESHIFTLib library: the time-shift sink as a plain managed class (no COM here).
// Bound to a source by Init, it keeps a buffer whose length runs on the clock from Start to Stop (capped
// by the storage size when that is given in seconds) and writes the buffer file (.ml-tse, a short text
// description: no media is kept) when the storage size is not 0. Virtual sources replay the buffer at a
// delay and are listed for other programs like any live object; clips are exported by CoTSERecorderClass.
// Video codecs: a short fixed list (below); "DMO" codecs take a bitrate.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using StubSupport;

namespace MGTIMESHIFTLib
{
    public partial class CoTSESinkClass : CoTSESink
    {
        static readonly string[] s_arrCodecs = { "MJPEG Compressor", "DV Video Encoder", "MPEG-4 Video Encoder", "WMVideo9 Encoder DMO" };

        class CVirtualSource
        {
            public string m_sName;
            public double m_dblOffset;
        }

        readonly Dictionary<string, CVirtualSource> m_mapVirtual = new Dictionary<string, CVirtualSource>();
        readonly List<CoTSERecorderClass> m_arrRecorders = new List<CoTSERecorderClass>();
        readonly Stopwatch m_watch = new Stopwatch();
        DateTime m_dtStart;
        string m_sCodec = "";
        string m_sFileName = "";

        public object Source { get; private set; }
        public string Name { get; private set; }
        public bool IsStarted { get; private set; }
        public int DMOBitrate { get; private set; }
        public int PropsWindow { get; private set; }
        public int MemoryBufferSize { get; private set; }
        public double StorageSize { get; private set; }
        public eTimeShiftUnits StorageUnits { get; private set; }
        public string BufferFile { get; private set; }

        public void Init(object _pSource, string _sName)
        {
            if (_pSource == null)
                throw new ArgumentNullException("_pSource");
            Source = _pSource;
            Name = _sName;
        }

        public void Start(int _bStart)
        {
            if (Source == null)
                throw new InvalidOperationException("The sink is not initialised");
            BufferFile = null;
            if (StorageSize > 0)
            {
                if (string.IsNullOrEmpty(m_sFileName))
                    throw new ArgumentException("No buffer file name");
                File.WriteAllLines(m_sFileName, new string[] {
                    "time-shift buffer (stand-in)", "source: " + Name, "codec: " + (m_sCodec == "" ? "<Uncompressed>" : m_sCodec),
                    "memory: " + MemoryBufferSize + " bytes", "storage: " + StorageSize + " " + StorageUnits, "started: " + DateTime.Now.ToString("s") });
                BufferFile = m_sFileName;
            }
            m_dtStart = DateTime.Now;
            m_watch.Restart();
            IsStarted = true;
        }

        public void Stop()
        {
            if (!IsStarted)
                return;
            CoTSERecorderClass[] arrRecorders;
            lock (m_arrRecorders)
                arrRecorders = m_arrRecorders.ToArray();
            foreach (CoTSERecorderClass rec in arrRecorders)
                rec.StopRecording();
            m_watch.Stop();
            IsStarted = false;
            if (BufferFile != null)
                File.AppendAllText(BufferFile, "stopped: " + DateTime.Now.ToString("s") + Environment.NewLine);
        }

        public void Close()
        {
            Stop();
            foreach (CVirtualSource vs in m_mapVirtual.Values)
                StubObjects.Remove(vs);
            m_mapVirtual.Clear();
            Source = null;
        }

        public void GetVideoCodecCount(ref int _nCount) { _nCount = s_arrCodecs.Length; }

        public void GetVideoCodecName(int _nIndex, ref string _sName)
        {
            if (_nIndex < 0 || _nIndex >= s_arrCodecs.Length)
                throw new ArgumentOutOfRangeException("_nIndex");
            _sName = s_arrCodecs[_nIndex];
        }

        public void GetVideoCodec(ref string _sName) { _sName = m_sCodec; }

        /// <summary>"" is uncompressed; an unknown codec is refused.</summary>
        public void SetVideoCodec(string _sName)
        {
            if (!string.IsNullOrEmpty(_sName) && Array.IndexOf(s_arrCodecs, _sName) < 0)
                throw new ArgumentException("No such video codec: " + _sName);
            m_sCodec = _sName ?? "";
        }

        /// <summary>
        /// This stub keeps only the bitrate, in DMOBitrate, and ignores the props string, whereas
        /// the library also applies the settings that string carries to the DMO codec.
        /// </summary>
        public void SetDMOCodecProps(int _nBitrate, string _sProps)
        {
            if (_nBitrate <= 0)
                throw new ArgumentOutOfRangeException("_nBitrate");
            DMOBitrate = _nBitrate;
        }

        /// <summary>
        /// This stub opens no dialog and only stores the window handle in PropsWindow, whereas the
        /// library shows the selected codec's property page for that window.
        /// </summary>
        public void ShowVideoCodecProps(int _hWnd)
        {
            if (m_sCodec == "")
                throw new InvalidOperationException("Uncompressed video has no codec properties");
            PropsWindow = _hWnd;
        }

        public void SetMemoryBufferSize(int _nBytes)
        {
            if (_nBytes <= 0)
                throw new ArgumentOutOfRangeException("_nBytes");
            MemoryBufferSize = _nBytes;
        }

        public void SetStorageParam(double _dblMaxStorage, double _dblMinStorage, eTimeShiftUnits _eUnits)
        {
            if (_dblMaxStorage < 0 || _dblMinStorage < 0)
                throw new ArgumentOutOfRangeException("_dblMaxStorage");
            StorageSize = _dblMaxStorage;
            StorageUnits = _eUnits;
        }

        public void SetFileName(string _sFileName, int _nFlags) { m_sFileName = _sFileName ?? ""; }

        /// <summary>Seconds since Start (up to Stop).</summary>
        internal double Elapsed { get { return m_watch.Elapsed.TotalSeconds; } }

        /// <summary>Seconds of the buffer's start since Start: later than 0 once a length in seconds is full.</summary>
        internal double Oldest
        {
            get
            {
                if (StorageUnits == eTimeShiftUnits.eTSS_Seconds && StorageSize > 0 && Elapsed > StorageSize)
                    return Elapsed - StorageSize;
                return 0;
            }
        }

        public void GetRecordedDuration(ref double _dblDuration) { _dblDuration = Elapsed - Oldest; }

        static MG_DATETIME Clock(DateTime _dt)
        {
            MG_DATETIME dt = new MG_DATETIME();
            dt.nHour = _dt.Hour;
            dt.nMinute = _dt.Minute;
            dt.nSecond = _dt.Second;
            return dt;
        }

        public void GetAvailableTimes(ref MG_DATETIME _pTimeStart, ref MG_DATETIME _pTimeStop)
        {
            if (!IsStarted && Elapsed == 0)
                throw new InvalidOperationException("The buffer is empty");
            _pTimeStart = Clock(m_dtStart.AddSeconds(Oldest));
            _pTimeStop = Clock(m_dtStart.AddSeconds(Elapsed));
        }

        CVirtualSource Virtual(string _sName)
        {
            CVirtualSource vs;
            if (_sName == null || !m_mapVirtual.TryGetValue(_sName, out vs))
                throw new ArgumentException("No such virtual source: " + _sName);
            return vs;
        }

        public void AddTSEVirtualSource(string _sName, double _dblOffset)
        {
            if (!IsStarted)
                throw new InvalidOperationException("The buffer is not started");
            if (string.IsNullOrEmpty(_sName) || m_mapVirtual.ContainsKey(_sName))
                throw new ArgumentException("Bad or used virtual source name: " + _sName);
            CVirtualSource vs = new CVirtualSource();
            vs.m_sName = _sName;
            vs.m_dblOffset = _dblOffset;
            m_mapVirtual[_sName] = vs;
            StubObjects.Publish(vs, _sName, "video+audio", "time-shift source", true);
        }

        public void RemoveTSEVirtualSource(string _sName)
        {
            CVirtualSource vs = Virtual(_sName);
            m_mapVirtual.Remove(_sName);
            StubObjects.Remove(vs);
        }

        public void SetTSEVirtualSourceOffset(string _sName, double _dblOffset)
        {
            if (_dblOffset < 0)
                throw new ArgumentOutOfRangeException("_dblOffset");
            Virtual(_sName).m_dblOffset = _dblOffset;
        }

        /// <summary>The delay behind live (no more than the buffer holds) and the clock time shown.</summary>
        public void GetTSEVirtualSourceOffset(string _sName, ref double _dblOffset, ref MG_DATETIME _pTime)
        {
            double dblDur = 0;
            GetRecordedDuration(ref dblDur);
            _dblOffset = Math.Min(Virtual(_sName).m_dblOffset, dblDur);
            _pTime = Clock(m_dtStart.AddSeconds(Elapsed - _dblOffset));
        }

        /// <summary>Exports from live + _dblOffset seconds (negative: back in the buffer) for a duration.</summary>
        public void RecordBuffer2(eTimeShiftFile _eFile, string _sFileName, string _sProfile, int _bRecompress, double _dblOffset, double _dblDuration, ref CoTSERecorder _pRecorder)
        {
            if (!IsStarted)
                throw new InvalidOperationException("The buffer is not started");
            _pRecorder = Record(_eFile, _sFileName, _sProfile, _bRecompress, Math.Max(Oldest, Elapsed + _dblOffset), _dblDuration);
        }

        /// <summary>Exports from a clock time of the buffer (today) for a duration.</summary>
        public void RecordBufferByTime(eTimeShiftFile _eFile, string _sFileName, string _sProfile, int _bRecompress, ref MG_DATETIME _pTimeStart, double _dblDuration, ref CoTSERecorder _pRecorder)
        {
            if (!IsStarted)
                throw new InvalidOperationException("The buffer is not started");
            DateTime dt = m_dtStart.Date.AddHours(_pTimeStart.nHour).AddMinutes(_pTimeStart.nMinute).AddSeconds(_pTimeStart.nSecond);
            double dblStart = (dt - m_dtStart).TotalSeconds;
            if (dblStart < Math.Floor(Oldest) || dblStart > Elapsed)
                throw new ArgumentOutOfRangeException("_pTimeStart", "The time is not in the buffer");
            _pRecorder = Record(_eFile, _sFileName, _sProfile, _bRecompress, Math.Max(Oldest, dblStart), _dblDuration);
        }

        CoTSERecorderClass Record(eTimeShiftFile _eFile, string _sFileName, string _sProfile, int _bRecompress, double _dblStart, double _dblDuration)
        {
            if (_dblDuration <= 0)
                throw new ArgumentOutOfRangeException("_dblDuration");
            if (_eFile == eTimeShiftFile.eTSF_ASF && _bRecompress != 0 && !File.Exists(_sProfile ?? ""))
                throw new FileNotFoundException("No ASF profile", _sProfile);
            CoTSERecorderClass rec = new CoTSERecorderClass(this, _eFile, _sFileName, _bRecompress != 0 ? _sProfile : "", _dblStart, _dblDuration);
            lock (m_arrRecorders)
                m_arrRecorders.Add(rec);
            return rec;
        }

        internal void Finished(CoTSERecorderClass _rec)
        {
            lock (m_arrRecorders)
                m_arrRecorders.Remove(_rec);
        }

        internal string Codec { get { return m_sCodec; } }
    }
}

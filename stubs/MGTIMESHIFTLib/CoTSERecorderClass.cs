// Stand-in for the SDK's MGTIMESHIFTLib library: the recorder that exports a clip of the time-shift buffer
// (made by CoTSESinkClass.RecordBuffer2 / RecordBufferByTime). The clip runs through the buffer on the
// clock from its start position to its stop position, then stops by itself. Its file (AVI or ASF by
// name only: a short text description of the clip, no media) is written when the export starts and
// completed when it stops.
using System;
using System.Diagnostics;
using System.IO;
using System.Threading;

namespace MGTIMESHIFTLib
{
    public partial class CoTSERecorderClass : CoTSERecorder
    {
        readonly object m_lock = new object();
        readonly CoTSESinkClass m_sink;
        readonly Stopwatch m_watch = Stopwatch.StartNew();
        readonly Timer m_timer;
        double m_dblStop;
        double m_dblEnd = -1;

        public eTimeShiftFile FileType { get; private set; }
        public string FileName { get; private set; }
        public string Profile { get; private set; }
        public double StartPos { get; private set; }

        internal CoTSERecorderClass(CoTSESinkClass _sink, eTimeShiftFile _eFile, string _sFileName, string _sProfile, double _dblStart, double _dblDuration)
        {
            if (string.IsNullOrEmpty(_sFileName))
                throw new ArgumentException("No clip file name");
            m_sink = _sink;
            FileType = _eFile;
            FileName = Path.GetFullPath(_sFileName);
            Profile = _sProfile ?? "";
            StartPos = _dblStart;
            m_dblStop = _dblStart + _dblDuration;
            Write("recording");
            m_timer = new Timer(delegate { Finish(); }, null, Due(), Timeout.Infinite);
        }

        int Due() { return (int)Math.Max(0, (m_dblStop - CurPos) * 1000); }

        double CurPos { get { return m_dblEnd >= 0 ? m_dblEnd : Math.Min(m_dblStop, StartPos + m_watch.Elapsed.TotalSeconds); } }

        void Write(string _sState)
        {
            File.WriteAllLines(FileName, new string[] {
                (FileType == eTimeShiftFile.eTSF_ASF ? "ASF" : "AVI") + " clip of the time-shift buffer (stand-in)",
                "source: " + m_sink.Name, "codec: " + (Profile != "" ? "recompressed with profile " + Profile : m_sink.Codec == "" ? "<Uncompressed>" : m_sink.Codec),
                "from: " + StartPos.ToString("0.00") + " s", "to: " + CurPos.ToString("0.00") + " s", "state: " + _sState });
        }

        void Finish()
        {
            lock (m_lock)
            {
                if (m_dblEnd >= 0)
                    return;
                if (m_watch.Elapsed.TotalSeconds < m_dblStop - StartPos - 0.001)
                {
                    m_timer.Change(Due(), Timeout.Infinite);
                    return;
                }
                m_dblEnd = m_dblStop;
                Write("complete");
            }
            m_sink.Finished(this);
        }

        public void GetProgress(ref eMGState _eState, ref double _dblStartPos, ref double _dblStopPos, ref double _dblCurPos)
        {
            lock (m_lock)
            {
                _eState = m_dblEnd >= 0 ? eMGState.eMGState_Stopped : eMGState.eMGState_Running;
                _dblStartPos = StartPos;
                _dblStopPos = m_dblStop;
                _dblCurPos = CurPos;
            }
        }

        public void StopRecording()
        {
            lock (m_lock)
            {
                if (m_dblEnd >= 0)
                    return;
                m_dblEnd = CurPos;
                m_dblStop = m_dblEnd;
                m_timer.Change(Timeout.Infinite, Timeout.Infinite);
                Write("stopped");
            }
            m_sink.Finished(this);
        }

        /// <summary>Moves the stop position to the current position plus the duration.</summary>
        public void UpdateStopPos(double _dblDuration)
        {
            lock (m_lock)
            {
                if (m_dblEnd >= 0)
                    throw new InvalidOperationException("The recording has ended");
                m_dblStop = CurPos + _dblDuration;
                m_timer.Change(Due(), Timeout.Infinite);
            }
        }
    }
}

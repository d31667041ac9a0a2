// Stand-in for the SDK's MGPLAYOUTLib library: the playout object as a plain managed class (no COM here).
// It keeps its playlist, output format and transport state; the position runs on the clock while playing.
// Durations and frame sizes of files are read with TagLibSharp; a missing or unreadable file is refused.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;

namespace MGPLAYOUTLib
{
    public class CPlaylistEntry
    {
        public int m_nID;
        public string m_sPath;
        public double m_dblDuration;
        public int m_nWidth;
        public int m_nHeight;
    }

    public class CoMGPlayoutClass
    {
        readonly List<CPlaylistEntry> m_arrList = new List<CPlaylistEntry>();
        int m_nNextID = 1;
        int m_nPlayedID = -1;
        eMGState m_eState = eMGState.eMGState_Stopped;
        readonly Stopwatch m_watch = new Stopwatch();
        double m_dblStartPos;
        MG_VID_PROPS m_vidProps;
        MG_AUD_PROPS m_audProps;
        string m_sBackground = "";
        string m_sName;
        bool m_bInit;
        readonly int[] m_arrEnable = new int[2];

        public void SetOutputProps(ref MG_VID_PROPS _vidProps, ref MG_AUD_PROPS _audProps)
        {
            if (_vidProps.nWidth <= 0 || _vidProps.nHeight <= 0)
                throw new ArgumentException("Bad output frame size");
            m_vidProps = _vidProps;
            m_audProps = _audProps;
        }

        public void GetOutputProps(out MG_VID_PROPS _vidProps, out MG_AUD_PROPS _audProps)
        {
            _vidProps = m_vidProps;
            _audProps = m_audProps;
        }

        public void EnableVideo(int _nIndex, int _bEnable) { m_arrEnable[0] = _bEnable; }
        public void EnableAudio(int _nIndex, int _bEnable) { m_arrEnable[1] = _bEnable; }

        public void SetBackground(string _sBackground) { m_sBackground = _sBackground ?? ""; }
        public void GetBackground(out string _sBackground) { _sBackground = m_sBackground; }

        public void Init(int _nFlags, string _sName)
        {
            m_sName = _sName;
            m_bInit = true;
        }

        public string Name { get { return m_sName; } }

        /// <summary>Adds a file at the end of the list; a missing or unreadable file is refused.</summary>
        public void AddFile(string _sPath, out int _nID)
        {
            CPlaylistEntry entry = OpenEntry(_sPath);
            entry.m_nID = m_nNextID++;
            m_arrList.Add(entry);
            _nID = entry.m_nID;
        }

        static CPlaylistEntry OpenEntry(string _sPath)
        {
            if (string.IsNullOrEmpty(_sPath) || !File.Exists(_sPath))
                throw new FileNotFoundException("File not found", _sPath);
            CPlaylistEntry entry = new CPlaylistEntry();
            entry.m_sPath = _sPath;
            using (TagLib.File file = TagLib.File.Create(_sPath))
            {
                entry.m_dblDuration = file.Properties.Duration.TotalSeconds;
                entry.m_nWidth = file.Properties.VideoWidth;
                entry.m_nHeight = file.Properties.VideoHeight;
            }
            return entry;
        }

        CPlaylistEntry Entry(int _nID)
        {
            foreach (CPlaylistEntry entry in m_arrList)
                if (entry.m_nID == _nID)
                    return entry;
            throw new ArgumentException("No such playlist entry: " + _nID);
        }

        public void SetPlayedFile(int _nID)
        {
            Entry(_nID);
            m_nPlayedID = _nID;
            m_dblStartPos = 0;
            if (m_watch.IsRunning)
                m_watch.Restart();
            else
                m_watch.Reset();
        }

        public void Start(int _bContinue)
        {
            if (!m_bInit)
                throw new InvalidOperationException("Not initialized");
            if (m_nPlayedID < 0 && m_arrList.Count > 0)
                m_nPlayedID = m_arrList[0].m_nID;
            if (_bContinue == 0 && m_eState != eMGState.eMGState_IN_PAUSE)
            {
                m_dblStartPos = 0;
                m_watch.Reset();
            }
            m_watch.Start();
            m_eState = eMGState.eMGState_Running;
        }

        public void Pause()
        {
            m_watch.Stop();
            m_eState = eMGState.eMGState_IN_PAUSE;
        }

        public void Stop()
        {
            m_watch.Reset();
            m_dblStartPos = 0;
            m_eState = eMGState.eMGState_Stopped;
        }

        /// <summary>Seconds into the played file.</summary>
        public double Position
        {
            get { return m_dblStartPos + m_watch.Elapsed.TotalSeconds; }
        }

        public void GetInfo(out MGO_INFO _info)
        {
            _info = new MGO_INFO();
            _info.eState = m_eState;
        }

        public void RestartPreview() { }
    }
}

// Stand-in for the SDK's MGPLAYOUTLib library: the playout object as a plain managed class (no COM here).
// It keeps its playlist (files, tags "<...>", mlbridge:// sinks), in/out points, output format and
// transport state; Init makes it findable by other programs (mlbridge://name) until Close. While
// running, a timer advances the position through the list and raises the events (16 = file opened,
// 32769 = position, 1 = complete) through the creator's SynchronizationContext.
// Durations, frame sizes and audio formats of files are read with TagLibSharp; a missing or unreadable
// file is refused. Positions are in 100-ns units, in/out points in seconds.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Text;
using System.Threading;
using StubSupport;

namespace MGPLAYOUTLib
{
    public partial class CPlaylistEntry
    {
        public int m_nID;
        public string m_sPath;
        public bool m_bTag;
        public bool m_bChecked = true;
        public double m_dblDuration;
        public double m_dblIn;
        public double m_dblOut = -1;
        public MG_VID_PROPS m_vidProps;
        public MG_AUD_PROPS m_audProps;
        public readonly Dictionary<string, string> m_mapProps = new Dictionary<string, string>();

        /// <summary>The part of the file that is played, in seconds of the file.</summary>
        public double Start { get { return m_dblIn; } }
        public double End { get { return m_dblOut > m_dblIn ? (m_dblDuration > 0 ? Math.Min(m_dblOut, m_dblDuration) : m_dblOut) : m_dblDuration; } }
        public double Length { get { return Math.Max(0, End - Start); } }
    }

    public partial class CoMGPlayoutClass : IMGPlayout
    {
        public const long ONESEC = 10000000;
        protected readonly object m_csLock = new object();
        protected readonly List<CPlaylistEntry> m_arrList = new List<CPlaylistEntry>();
        int m_nNextID = 1;
        CPlaylistEntry m_played;
        double m_dblFilePos;            // seconds into the played file
        int m_nTarget = -1;             // -1: the list as a whole
        eMGState m_eState = eMGState.eMGState_Stopped;
        readonly Stopwatch m_watch = new Stopwatch();
        double m_dblFramesDrawn;
        MG_VID_PROPS m_vidProps;
        MG_AUD_PROPS m_audProps;
        string m_sBackground = "";
        string m_sName;
        bool m_bInit;
        bool m_bLoop;
        bool m_bNoFileCheck;
        eMGListMode m_eListMode;
        readonly int[] m_arrEnable = { 1, 1 };
        int m_bKeepAspect, m_bKeepRate = 1, m_bFullScreen, m_nWindow;
        readonly double[] m_arrVolume = { 1, 1 };
        readonly double[] m_arrGain = { 0, 0 };
        readonly Dictionary<string, string> m_mapInternal = new Dictionary<string, string>();
        readonly List<object> m_arrPlugins = new List<object>();
        readonly SynchronizationContext m_context = SynchronizationContext.Current;
        Timer m_timer;

        public event IMGPlayoutEvents_OnEventEventHandler OnEvent;
        public event IMGPlayoutEvents_OnPlaylistTagEventHandler OnPlaylistTag;
        public event IMGPlayoutEvents_OnCreateObjectEventHandler OnCreateObject;
        public event IMGPlayoutEvents_OnDestroyObjectEventHandler OnDestroyObject;

        #region Object
        public void Init(object _pConfig, string _sName)
        {
            lock (m_csLock)
            {
                m_sName = _sName;
                m_bInit = true;
                StubObjects.Publish(this, _sName ?? "", "video+audio", "MGPlayout", true);
                if (m_timer == null)
                    m_timer = new Timer(delegate { Tick(); }, null, 40, 40);
            }
        }

        /// <summary>Stops, empties the list and leaves the object to be initialized again.</summary>
        public void Close()
        {
            lock (m_csLock)
            {
                Stop();
                m_arrList.Clear();
                m_played = null;
                m_bInit = false;
                StubObjects.Remove(this);
                if (m_timer != null)
                    m_timer.Dispose();
                m_timer = null;
            }
        }

        public string Name { get { return m_sName; } }

        /// <summary>Running or paused (not stopped), as a capture fed by the playout sees its source.</summary>
        public bool IsStarted { get { return m_eState != eMGState.eMGState_Stopped; } }

        public void GetInfo(out MGO_INFO _info)
        {
            _info = new MGO_INFO();
            _info.eState = m_eState;
        }

        void IMGObject.GetInfo(ref MGO_INFO _pInfo) { GetInfo(out _pInfo); }

        public void Start(int _bContinue)
        {
            lock (m_csLock)
            {
                if (!m_bInit)
                    throw new InvalidOperationException("Not initialized");
                if (m_played == null && m_arrList.Count > 0)
                    Open(m_arrList[0], m_arrList[0].Start);
                m_watch.Restart();
                m_eState = eMGState.eMGState_Running;
            }
        }

        public void Pause()
        {
            lock (m_csLock)
            {
                Advance();
                m_watch.Stop();
                m_eState = eMGState.eMGState_IN_PAUSE;
            }
        }

        /// <summary>Stops and goes back to the in point of the played file.</summary>
        public void Stop()
        {
            lock (m_csLock)
            {
                m_watch.Reset();
                m_dblFilePos = m_played != null ? m_played.Start : 0;
                m_eState = eMGState.eMGState_Stopped;
            }
        }
        #endregion

        #region Playlist
        /// <summary>Adds a file, tag, mlbridge:// sink or other network address at the end; _nIndex is its index in the list.</summary>
        public void AddFile(string _sPath, out int _nIndex)
        {
            lock (m_csLock)
            {
                m_arrList.Add(NewEntry(_sPath));
                _nIndex = m_arrList.Count - 1;
            }
        }

        public void AddFileAfter(string _sPath, int _nIndex, ref int _nNewIndex)
        {
            lock (m_csLock)
            {
                if (_nIndex < -1 || _nIndex >= m_arrList.Count)
                    throw new ArgumentOutOfRangeException("_nIndex");
                m_arrList.Insert(_nIndex + 1, NewEntry(_sPath));
                _nNewIndex = _nIndex + 1;
            }
        }

        CPlaylistEntry NewEntry(string _sPath)
        {
            if (string.IsNullOrEmpty(_sPath))
                throw new ArgumentException("No file name");
            CPlaylistEntry entry = new CPlaylistEntry();
            entry.m_nID = m_nNextID++;
            entry.m_sPath = _sPath;
            if (_sPath.StartsWith("<") && _sPath.EndsWith(">"))
                entry.m_bTag = true;
            else if (_sPath.Contains("://"))
            {
                if (_sPath.StartsWith("mlbridge://", StringComparison.OrdinalIgnoreCase)
                    && !StubObjects.List().Exists(o => o.Name == _sPath.Substring("mlbridge://".Length)))
                    throw new FileNotFoundException("No such MG sink", _sPath);
                entry.m_vidProps = m_vidProps;
                entry.m_audProps = m_audProps;
            }
            else if (m_bNoFileCheck)
                entry.m_bChecked = false;
            else
                ReadMedia(entry, _sPath);
            return entry;
        }

        /// <summary>Duration and formats of a media file: video from the first part of "video|audio", audio from the second.</summary>
        static void ReadMedia(CPlaylistEntry entry, string _sPath)
        {
            string[] arrParts = _sPath.Split('|');
            string sVideo = arrParts[0];
            string sAudio = arrParts.Length > 1 ? arrParts[1] : sVideo;
            foreach (string sPart in new[] { sVideo, sAudio })
                if (!File.Exists(sPart))
                    throw new FileNotFoundException("File not found", sPart);
            using (TagLib.File file = TagLib.File.Create(sVideo))
            using (TagLib.File separate = sAudio != sVideo ? TagLib.File.Create(sAudio) : null)
            {
                entry.m_dblDuration = file.Properties.Duration.TotalSeconds;
                entry.m_vidProps.nWidth = file.Properties.VideoWidth;
                entry.m_vidProps.nHeight = file.Properties.VideoHeight;
                // The frame rate defaults to 25 and is read only from an MPEG video header. Files
                // of any other format keep 25 here whatever their real rate, while the SDK reports
                // the file's own rate.
                entry.m_vidProps.dblRate = 25;
                entry.m_vidProps.eKeepAspect = eMGKeepAspect.eMGKeepAspectAuto;
                foreach (TagLib.ICodec codec in file.Properties.Codecs)
                    if (codec is TagLib.Mpeg.VideoHeader)
                        entry.m_vidProps.dblRate = ((TagLib.Mpeg.VideoHeader)codec).VideoFrameRate;
                TagLib.Properties audio = (separate ?? file).Properties;
                entry.m_audProps.nChannels = audio.AudioChannels;
                entry.m_audProps.nSamplesPerSec = audio.AudioSampleRate;
                entry.m_audProps.nBitsPerSample = audio.BitsPerSample > 0 ? audio.BitsPerSample : 16;
            }
        }

        protected CPlaylistEntry Entry(int _nIndex)
        {
            if (_nIndex < 0 || _nIndex >= m_arrList.Count)
                throw new ArgumentOutOfRangeException("_nIndex", "No such playlist entry: " + _nIndex);
            return m_arrList[_nIndex];
        }

        /// <summary>The entry that SetTargetFile chose; the list itself is refused.</summary>
        protected CPlaylistEntry Target
        {
            get
            {
                if (m_nTarget < 0)
                    throw new InvalidOperationException("The target is the list, not a file");
                return Entry(m_nTarget);
            }
        }

        public void GetFileCount(out int _nCount) { lock (m_csLock) _nCount = m_arrList.Count; }

        public void GetFileName(int _nIndex, out string _bsFileName) { lock (m_csLock) _bsFileName = Entry(_nIndex).m_sPath; }

        void IMGPlayout.GetFileName(int _nIndex, ref string _bsFileName) { GetFileName(_nIndex, out _bsFileName); }

        public void RemoveFile(int _nIndex)
        {
            lock (m_csLock)
            {
                CPlaylistEntry entry = Entry(_nIndex);
                m_arrList.RemoveAt(_nIndex);
                if (entry == m_played)
                {
                    m_played = null;
                    if (m_arrList.Count > 0)
                        Open(m_arrList[Math.Min(_nIndex, m_arrList.Count - 1)], -1);
                }
            }
        }

        public void ChangeFileIndex(int _nIndex, int _nNewIndex, int _nFlags)
        {
            lock (m_csLock)
            {
                CPlaylistEntry entry = Entry(_nIndex);
                Entry(_nNewIndex);
                m_arrList.RemoveAt(_nIndex);
                m_arrList.Insert(_nNewIndex, entry);
            }
        }

        /// <summary>-1 makes the list as a whole the target of the position and in/out calls.</summary>
        public void SetTargetFile(int _nIndex)
        {
            lock (m_csLock)
            {
                if (_nIndex != -1)
                    Entry(_nIndex);
                m_nTarget = _nIndex;
            }
        }

        public void SetInOut(double _dblIn, double _dblOut, int _nFlags)
        {
            lock (m_csLock)
            {
                CPlaylistEntry entry = Target;
                if (_dblIn < 0)
                    throw new ArgumentOutOfRangeException("_dblIn");
                entry.m_dblIn = _dblIn;
                entry.m_dblOut = _dblOut;
            }
        }

        /// <summary>In, out, duration (seconds) of the target file; of the list: 0, -1 and its length.</summary>
        public void GetInOut(ref double _dblIn, ref double _dblOut, ref double _dblDuration, ref int _nType)
        {
            lock (m_csLock)
            {
                if (m_nTarget < 0)
                {
                    _dblIn = 0;
                    _dblOut = -1;
                    _dblDuration = ListLength();
                    return;
                }
                CPlaylistEntry entry = Target;
                _dblIn = entry.m_dblIn;
                _dblOut = entry.m_dblOut;
                _dblDuration = entry.m_dblDuration;
            }
        }

        public void GetFileStartTime(int _nIndex, ref double _dblStart)
        {
            lock (m_csLock)
            {
                Entry(_nIndex);
                _dblStart = 0;
                for (int i = 0; i < _nIndex; i++)
                    _dblStart += m_arrList[i].Length;
            }
        }

        public void GetInitialProps(ref MG_VID_PROPS _pVidProps, ref MG_AUD_PROPS _pAudProps, ref MG_VID_PROPS _pVidPropsCur)
        {
            lock (m_csLock)
            {
                if (m_nTarget < 0)
                {
                    _pVidProps = _pVidPropsCur = m_vidProps;
                    _pAudProps = m_audProps;
                    return;
                }
                _pVidProps = Target.m_vidProps;
                _pVidPropsCur = Target.VidPropsCur;
                _pAudProps = Target.m_audProps;
            }
        }

        /// <summary>Properties of an entry; "state" is worked out from the transport.</summary>
        public void GetFileProps(int _nIndex, string _sName, ref string _sValue)
        {
            lock (m_csLock)
            {
                CPlaylistEntry entry = Entry(_nIndex);
                if (_sName == "state")
                    _sValue = entry == m_played && m_eState == eMGState.eMGState_Running ? "playing"
                        : entry == m_played && m_eState == eMGState.eMGState_IN_PAUSE ? "paused"
                        : entry.m_bChecked ? "ready" : "not checked";
                else
                    entry.m_mapProps.TryGetValue(_sName, out _sValue);
                if (_sValue == null)
                    _sValue = "";
            }
        }

        public void SetFileProps(int _nIndex, string _sName, string _sValue)
        {
            lock (m_csLock)
                SetEntryProps(Entry(_nIndex), _sName, _sValue ?? "");
        }

        /// <summary>The list as text: one line per entry, path|in|out (the stand-in's own format).</summary>
        public void SaveList(out string _bsList)
        {
            lock (m_csLock)
            {
                StringBuilder sb = new StringBuilder("#MLP\r\n");
                foreach (CPlaylistEntry entry in m_arrList)
                    sb.Append(entry.m_sPath.Replace("|", "\t") + "|" + entry.m_dblIn.ToString("R", System.Globalization.CultureInfo.InvariantCulture)
                        + "|" + entry.m_dblOut.ToString("R", System.Globalization.CultureInfo.InvariantCulture) + "\r\n");
                _bsList = sb.ToString();
            }
        }

        /// <summary>Replaces the list with a saved one; a missing file or another format is refused.</summary>
        public void LoadList(string _sPath)
        {
            string[] arrLines = File.ReadAllLines(_sPath);
            if (arrLines.Length == 0 || arrLines[0] != "#MLP")
                throw new FormatException("Not a playlist: " + _sPath);
            List<CPlaylistEntry> arrNew = new List<CPlaylistEntry>();
            lock (m_csLock)
            {
                for (int i = 1; i < arrLines.Length; i++)
                {
                    if (arrLines[i].Trim().Length == 0)
                        continue;
                    string[] arrParts = arrLines[i].Split('|');
                    if (arrParts.Length != 3)
                        throw new FormatException("Bad playlist line: " + arrLines[i]);
                    CPlaylistEntry entry = NewEntry(arrParts[0].Replace("\t", "|"));
                    entry.m_dblIn = double.Parse(arrParts[1], System.Globalization.CultureInfo.InvariantCulture);
                    entry.m_dblOut = double.Parse(arrParts[2], System.Globalization.CultureInfo.InvariantCulture);
                    arrNew.Add(entry);
                }
                Stop();
                m_arrList.Clear();
                m_arrList.AddRange(arrNew);
                m_played = null;
                m_nTarget = -1;
            }
        }

        /// <summary>A frame of the target file as a GDI bitmap handle: always 0 (no frame) here.</summary>
        public void GetVideoFrame(double _dblTime, double _dblTime2, ref int _hBitmap)
        {
            lock (m_csLock)
                Target.ToString();
            _hBitmap = 0;
        }
        #endregion

        #region Transport and positions
        /// <summary>Makes an entry the played file at a time of the file (-1: its in point).</summary>
        void Open(CPlaylistEntry entry, double _dblPos)
        {
            CPlaylistEntry old = m_played;
            m_played = entry;
            m_dblFilePos = _dblPos < 0 ? entry.Start : _dblPos;
            int nIndex = m_arrList.IndexOf(entry);
            if (old != null && old != entry)
                Raise(() => { if (OnDestroyObject != null) OnDestroyObject(old.m_sPath, this); });
            Raise(() =>
            {
                if (OnCreateObject != null) OnCreateObject(entry.m_sPath, this);
                if (OnEvent != null) OnEvent(16, 0, 0, nIndex);
                if (entry.m_bTag && OnPlaylistTag != null) OnPlaylistTag(nIndex, 0, entry.m_sPath);
            });
        }

        public void SetPlayedFile(int _nIndex)
        {
            lock (m_csLock)
            {
                Open(Entry(_nIndex), -1);
                if (m_watch.IsRunning)
                    m_watch.Restart();
            }
        }

        public void GetPlayedFile(out int _nIndex)
        {
            lock (m_csLock)
                _nIndex = m_played == null ? (m_arrList.Count > 0 ? 0 : -1) : m_arrList.IndexOf(m_played);
        }

        double ListLength()
        {
            double dbl = 0;
            foreach (CPlaylistEntry entry in m_arrList)
                dbl += entry.Length;
            return dbl;
        }

        double ListPosition()
        {
            if (m_played == null)
                return 0;
            double dbl = 0;
            for (int i = 0; i < m_arrList.IndexOf(m_played); i++)
                dbl += m_arrList[i].Length;
            return dbl + Math.Max(0, m_dblFilePos - m_played.Start);
        }

        /// <summary>Position of the target: of the list from its start, of a file from the file's start.</summary>
        public void GetCurrentPosition(out long _lPos)
        {
            lock (m_csLock)
            {
                Advance();
                double dbl = m_nTarget < 0 ? ListPosition() : (Target == m_played ? m_dblFilePos : Target.Start);
                _lPos = (long)Math.Round(dbl * ONESEC);
            }
        }

        public void GetDuration(out long _lDuration)
        {
            lock (m_csLock)
                _lDuration = (long)Math.Round((m_nTarget < 0 ? ListLength() : Target.m_dblDuration) * ONESEC);
        }

        /// <summary>Seeks the target: the list (finding the file at that time) or the target file.</summary>
        public void SetPositions(ref long _lStart, int _nStartFlags, ref long _lStop, int _nStopFlags)
        {
            lock (m_csLock)
            {
                double dbl = (double)_lStart / ONESEC;
                if (dbl < 0)
                    throw new ArgumentOutOfRangeException("_lStart");
                if (m_nTarget >= 0)
                {
                    if (Target != m_played)
                        Open(Target, dbl);
                    m_dblFilePos = dbl;
                }
                else
                {
                    foreach (CPlaylistEntry entry in m_arrList)
                    {
                        if (dbl < entry.Length || entry == m_arrList[m_arrList.Count - 1])
                        {
                            if (entry != m_played)
                                Open(entry, -1);
                            m_dblFilePos = entry.Start + Math.Min(dbl, entry.Length);
                            break;
                        }
                        dbl -= entry.Length;
                    }
                }
                if (m_watch.IsRunning)
                    m_watch.Restart();
            }
        }

        /// <summary>Moves the clock on: to the next file at a file's end, and at the list's end loops or stops.</summary>
        void Advance()
        {
            if (m_eState != eMGState.eMGState_Running || m_played == null)
                return;
            double dblElapsed = m_watch.Elapsed.TotalSeconds;
            m_watch.Restart();
            m_dblFramesDrawn += dblElapsed * (m_vidProps.dblRate > 0 ? m_vidProps.dblRate : 25);
            m_dblFilePos += dblElapsed;
            while (m_played != null && m_dblFilePos >= m_played.End && !m_played.m_sPath.Contains("://"))
            {
                double dblOver = m_dblFilePos - m_played.End;
                int nDone = m_arrList.IndexOf(m_played), nNext = nDone + 1;
                if (nNext >= m_arrList.Count)
                {
                    Raise(() => { if (OnEvent != null) OnEvent(1, 0, 0, (int)eMGItemType.kMGItemList); });
                    if (!m_bLoop || ListLength() <= 0)
                    {
                        m_dblFilePos = m_played.End;
                        m_watch.Reset();
                        m_eState = eMGState.eMGState_Stopped;
                        return;
                    }
                    nNext = 0;
                }
                Raise(() => { if (OnEvent != null) OnEvent(1, 0, 0, nDone); });
                Open(m_arrList[nNext], -1);
                m_dblFilePos += dblOver;
            }
        }

        void Tick()
        {
            int nIndex = -1;
            lock (m_csLock)
            {
                if (m_eState != eMGState.eMGState_Running)
                    return;
                Advance();
                if (m_played != null)
                    nIndex = m_arrList.IndexOf(m_played);
                foreach (object plugin in m_arrPlugins)
                {
                    MLGRABBERLib.CoMLGrabberClass grabber = plugin as MLGRABBERLib.CoMLGrabberClass;
                    if (grabber != null && m_arrEnable[1] != 0)
                        grabber.Deliver(ListPosition(), (int)(m_dblFilePos * 1000));
                }
            }
            if (nIndex >= 0)
            {
                Raise(() => { if (OnEvent != null) OnEvent(32769, 0, 0, nIndex); });
                Raise(() => { if (OnEvent != null) OnEvent(32769, 0, 0, (int)eMGItemType.kMGItemList); });
            }
        }

        /// <summary>Raises an event on the creator's thread (posted), or here when there is none.</summary>
        protected void Raise(Action fn)
        {
            if (m_context != null)
                m_context.Post(delegate { fn(); }, null);
            else
                fn();
        }

        /// <summary>
        /// The playing mode argument is ignored and GetPlayingMode always gives mode 0. Only the
        /// loop flag is kept, unlike the SDK, which keeps the mode it is given.
        /// </summary>
        public void SetPlayingMode(eMGPlayingMode _eMode, int _bLoop) { m_bLoop = _bLoop != 0; }
        public void GetPlayingMode(out eMGPlayingMode _eMode, out int _bLoop) { _eMode = 0; _bLoop = m_bLoop ? 1 : 0; }
        public void SetListMode(eMGListMode _eMode) { m_eListMode = _eMode; }
        public void GetListMode(out eMGListMode _eMode) { _eMode = m_eListMode; }
        public void NoFileCheck(int _bNoCheck) { m_bNoFileCheck = _bNoCheck != 0; }
        public bool IsNoFileCheck { get { return m_bNoFileCheck; } }
        public void KeepRate(int _bKeep) { m_bKeepRate = _bKeep; }
        public int IsRateKept { get { return m_bKeepRate; } }
        #endregion

        #region Output, background, preview and audio
        /// <summary>0 x 0 means "as in the first file"; a negative size is refused.</summary>
        public void SetOutputProps(ref MG_VID_PROPS _vidProps, ref MG_AUD_PROPS _audProps)
        {
            if (_vidProps.nWidth < 0 || _vidProps.nHeight < 0 || _audProps.nChannels < 0)
                throw new ArgumentException("Bad output format");
            m_vidProps = _vidProps;
            m_audProps = _audProps;
        }

        public void GetOutputProps(out MG_VID_PROPS _vidProps, out MG_AUD_PROPS _audProps)
        {
            lock (m_csLock)
            {
                _vidProps = m_vidProps;
                _audProps = m_audProps;
                if (m_vidProps.nWidth == 0 && m_arrList.Exists(e => e.m_vidProps.nWidth > 0))
                {
                    _vidProps = m_arrList.Find(e => e.m_vidProps.nWidth > 0).m_vidProps;
                    _vidProps.fccType = m_vidProps.fccType;
                }
            }
        }

        /// <summary>A colour, bars, "none" or a media file; a missing file is refused.</summary>
        public void SetBackground(string _sBackground)
        {
            string sBack = _sBackground ?? "";
            if ((sBack.Contains("/") || sBack.Contains("\\")) && !sBack.StartsWith("mlbridge://") && !File.Exists(sBack))
                throw new FileNotFoundException("Background file not found", sBack);
            m_sBackground = sBack;
        }

        public void GetBackground(ref string _sBackground) { _sBackground = m_sBackground; }

        /// <summary>
        /// SetOutputWindow only stores the window handle. The output index and the notify window
        /// are ignored and nothing is drawn, unlike the SDK, which renders the output into that
        /// window.
        /// </summary>
        public void SetOutputWindow(int _nIndex, int _hWnd, int _hWndNotify) { m_nWindow = _hWnd; }
        public int Window { get { return m_nWindow; } }
        public void EnableVideo(int _nIndex, int _bEnable) { m_arrEnable[0] = _bEnable; }
        public void EnableAudio(int _nIndex, int _bEnable) { m_arrEnable[1] = _bEnable; }
        public void IsVideoEnabled(int _nIndex, ref int _bEnable) { _bEnable = m_arrEnable[0]; }
        public void IsAudioEnabled(int _nIndex, ref int _bEnable) { _bEnable = m_arrEnable[1]; }
        public void KeepAspect(int _nIndex, int _bKeep) { m_bKeepAspect = _bKeep; }
        public int IsAspectKept { get { return m_bKeepAspect; } }
        public void FullScreen(int _nIndex, int _bFull) { m_bFullScreen = _bFull; }
        public void IsFullScreen(int _nIndex, out int _bFull) { _bFull = m_bFullScreen; }
        /// <summary>
        /// RestartPreview has an empty body in this stub. No preview window exists here, so nothing
        /// is restarted, unlike the SDK's playout, whose preview this call restarts.
        /// </summary>
        public void RestartPreview() { }

        /// <summary>Volume of a channel as a fraction 0..1.</summary>
        public void SetAudioVolume(int _nIndex, int _nChannel, double _dblVolume)
        {
            if (_nChannel < 0 || _nChannel > 1 || _dblVolume < 0 || _dblVolume > 1)
                throw new ArgumentOutOfRangeException("_dblVolume");
            m_arrVolume[_nChannel] = _dblVolume;
        }

        public void GetAudioVolume(int _nIndex, int _nChannel, ref double _dblVolume) { _dblVolume = m_arrVolume[_nChannel]; }

        /// <summary>Gain of a channel in dB.</summary>
        public void SetAudioGain(int _nChannel, double _dblGain, int _nFlags)
        {
            if (_nChannel < 0 || _nChannel > 1)
                throw new ArgumentOutOfRangeException("_nChannel");
            m_arrGain[_nChannel] = _dblGain;
        }

        public void GetAudioGain(int _nChannel, ref double _dblGain) { _dblGain = m_arrGain[_nChannel]; }

        /// <summary>Level in dB: -20 dB plus the gain while a file with audio plays, else silence (-100).</summary>
        public void GetAudioLevel(int _nChannel, ref double _dblLevel)
        {
            lock (m_csLock)
                _dblLevel = m_eState == eMGState.eMGState_Running && m_played != null && m_played.m_audProps.nChannels > _nChannel
                    ? Math.Min(0, -20 + m_arrGain[Math.Min(_nChannel, 1)]) : -100;
        }

        public void GetVideoQuality(ref MG_VID_QUALITY _vidQuality)
        {
            lock (m_csLock)
            {
                Advance();
                _vidQuality = new MG_VID_QUALITY();
                // While running, the frame rate is the output rate (or 25), and frames drawn grow
                // with wall-clock time in Advance. Nothing is rendered or measured, so jitter,
                // sync offsets and renderer drops always stay 0 here, unlike the SDK's measured
                // values.
                _vidQuality.dblAvgFrameRate = m_eState == eMGState.eMGState_Running ? (m_vidProps.dblRate > 0 ? m_vidProps.dblRate : 25) : 0;
                _vidQuality.dblFramesDrawn = Math.Floor(m_dblFramesDrawn);
            }
        }

        public void GetAudioQuality(ref MG_AUD_QUALITY _audQuality)
        {
            _audQuality = new MG_AUD_QUALITY();
            // The stub gives fixed buffer figures while running and zeros otherwise, and measures
            // nothing, unlike the SDK, which reports its actual audio buffer state. Break,
            // discontinuity, silence and mode counts always stay 0 here.
            _audQuality.nBufferDuration = m_eState == eMGState.eMGState_Running ? 200 : 0;
            _audQuality.nBufferFullness = m_eState == eMGState.eMGState_Running ? 100 : 0;
        }

        /// <summary>The output frame as a GDI bitmap handle: always 0 (no frame) here.</summary>
        public void CaptureVideoFrame(ref int _hBitmap, eMGCaptureFields _eFields) { _hBitmap = 0; }

        public void SetInternalProps(string _sName, string _sValue) { m_mapInternal[_sName] = _sValue; }
        public void GetInternalProps(string _sName, ref string _sValue) { m_mapInternal.TryGetValue(_sName, out _sValue); }

        /// <summary>Plugins (character generator, grabber) that the output runs through.</summary>
        public void PluginsAdd(object _pPlugin, int _nFlags)
        {
            if (_pPlugin == null)
                throw new ArgumentNullException("_pPlugin");
            lock (m_csLock)
                m_arrPlugins.Add(_pPlugin);
        }

        public object[] Plugins { get { lock (m_csLock) return m_arrPlugins.ToArray(); } }
        #endregion
    }
}

// Stand-in for the SDK's MGPLAYOUTLib library: the playout's broadcast automation and trimmer members.
// Breaks are kept per playlist entry, the schedule by the playout (times as MG_DATETIME), and the
// character generator's file properties per entry as names with "::" between a parent and its child
// ("next::title", "title::cg-time-in"). CreateFilePreview hands back a FilePreview of one entry and
// ApplyPropsChanges copies what the trimmer set on it back to the entry. Nothing is run on a schedule.
using System;
using System.Collections.Generic;
using System.IO;
using System.Text.RegularExpressions;

namespace MGPLAYOUTLib
{
    public struct MG_DATETIME
    {
        public int nYear;
        public int nMonth;
        public int nDay;
        public int nHour;
        public int nMinute;
        public int nSecond;
    }

    public partial class CBreak
    {
        public double m_dblTime;
        public int m_nRepeat;
        public double m_dblInterval;
        public string m_sType;
        public string m_sParam;
        public MG_DATETIME m_time;
    }

    public partial class CPlaylistEntry
    {
        public readonly List<CBreak> m_arrBreaks = new List<CBreak>();
    }

    public partial class CoMGPlayoutClass
    {
        readonly List<CBreak> m_arrSchedule = new List<CBreak>();
        static readonly Regex m_reAttributes = new Regex(@"^\s*([\w-]+='[^']*'\s*)+$");

        #region File preview (trimmer)
        /// <summary>A preview of one file of the list drawn into a window; tags and sinks are refused.</summary>
        public void CreateFilePreview(int _nIndex, int _hWnd, int _nFlags, ref object _ppPreview)
        {
            lock (m_csLock)
            {
                CPlaylistEntry entry = Entry(_nIndex);
                if (entry.m_bTag || entry.m_sPath.StartsWith("mlbridge://", StringComparison.OrdinalIgnoreCase))
                    throw new ArgumentException("Not a file: " + entry.m_sPath);
                if (!File.Exists(entry.m_sPath.Split('|')[0]))
                    throw new FileNotFoundException("File not found", entry.m_sPath);
                _ppPreview = new FilePreview(this, entry, _hWnd);
            }
        }

        /// <summary>In/out points, loop, audio, video settings and overrides of a file preview go to its entry.</summary>
        public void ApplyPropsChanges(int _nIndex, IMGObject _pPreview)
        {
            FilePreview preview = _pPreview as FilePreview;
            if (preview == null || preview.Owner != this)
                throw new ArgumentException("Not a file preview of this playout");
            lock (m_csLock)
            {
                CPlaylistEntry entry = Entry(_nIndex);
                if (entry != preview.Entry)
                    throw new ArgumentException("The preview is of another entry");
                entry.m_dblIn = preview.In;
                entry.m_dblOut = preview.Out;
                entry.m_settings = preview.m_settings.Clone();
            }
        }

        /// <summary>Overrides interlace, aspect ratio and keep-aspect mode of the target file.</summary>
        public void OverrideInitialVideoProps(ref MG_VID_PROPS _pVidProps)
        {
            lock (m_csLock)
            {
                CPlaylistEntry entry = Target;
                MG_VID_PROPS props = entry.m_vidProps;
                props.eInterlace = _pVidProps.eInterlace;
                props.eKeepAspect = _pVidProps.eKeepAspect;
                props.nAspectX = _pVidProps.nAspectX;
                props.nAspectY = _pVidProps.nAspectY;
                entry.m_settings.m_vidProps = props;
                entry.m_settings.m_bVidOverride = true;
            }
        }
        #endregion

        #region Breaks
        public void BreaksGetCount(int _nIndex, ref int _nCount)
        {
            lock (m_csLock)
                _nCount = Entry(_nIndex).m_arrBreaks.Count;
        }

        public void BreaksGet(int _nIndex, int _nBreak, ref double _dblTime, ref int _nRepeat, ref double _dblInterval, ref string _sType, ref string _sParam)
        {
            lock (m_csLock)
            {
                List<CBreak> arrBreaks = Entry(_nIndex).m_arrBreaks;
                if (_nBreak < 0 || _nBreak >= arrBreaks.Count)
                    throw new ArgumentOutOfRangeException("_nBreak");
                CBreak b = arrBreaks[_nBreak];
                _dblTime = b.m_dblTime;
                _nRepeat = b.m_nRepeat;
                _dblInterval = b.m_dblInterval;
                _sType = b.m_sType;
                _sParam = b.m_sParam;
            }
        }

        /// <summary>A break at a time (seconds) of the file, kept in time order; a negative time or no type is refused.</summary>
        public void BreaksAdd(int _nIndex, double _dblTime, int _nRepeat, double _dblInterval, string _sType, string _sParam)
        {
            if (_dblTime < 0 || _nRepeat < 0 || _dblInterval < 0 || string.IsNullOrEmpty(_sType))
                throw new ArgumentException("Bad break");
            CBreak b = new CBreak();
            b.m_dblTime = _dblTime;
            b.m_nRepeat = _nRepeat;
            b.m_dblInterval = _dblInterval;
            b.m_sType = _sType;
            b.m_sParam = _sParam ?? "";
            lock (m_csLock)
            {
                List<CBreak> arrBreaks = Entry(_nIndex).m_arrBreaks;
                int nAt = arrBreaks.FindIndex(x => x.m_dblTime > _dblTime);
                arrBreaks.Insert(nAt < 0 ? arrBreaks.Count : nAt, b);
            }
        }

        /// <summary>Removes one break, or all of the entry's with -1.</summary>
        public void BreaksRemove(int _nIndex, int _nBreak)
        {
            lock (m_csLock)
            {
                List<CBreak> arrBreaks = Entry(_nIndex).m_arrBreaks;
                if (_nBreak == -1)
                    arrBreaks.Clear();
                else if (_nBreak < 0 || _nBreak >= arrBreaks.Count)
                    throw new ArgumentOutOfRangeException("_nBreak");
                else
                    arrBreaks.RemoveAt(_nBreak);
            }
        }
        #endregion

        #region Schedule
        public void ScheduleGetCount(ref int _nCount)
        {
            lock (m_csLock)
                _nCount = m_arrSchedule.Count;
        }

        public void ScheduleGet(int _nItem, ref MG_DATETIME _time, ref int _nRepeat, ref double _dblInterval, ref string _sType, ref string _sParam)
        {
            lock (m_csLock)
            {
                if (_nItem < 0 || _nItem >= m_arrSchedule.Count)
                    throw new ArgumentOutOfRangeException("_nItem");
                CBreak b = m_arrSchedule[_nItem];
                _time = b.m_time;
                _nRepeat = b.m_nRepeat;
                _dblInterval = b.m_dblInterval;
                _sType = b.m_sType;
                _sParam = b.m_sParam;
            }
        }

        /// <summary>An event at a date and time, or at a time of day (no date), kept in time order; a date that
        /// does not exist or no type is refused.</summary>
        public void ScheduleAdd(ref MG_DATETIME _time, int _nRepeat, double _dblInterval, string _sType, string _sParam)
        {
            DateTime dt = ToDateTime(_time);
            if (_nRepeat < 0 || _dblInterval < 0 || string.IsNullOrEmpty(_sType))
                throw new ArgumentException("Bad schedule item");
            CBreak b = new CBreak();
            b.m_time = _time;
            b.m_nRepeat = _nRepeat;
            b.m_dblInterval = _dblInterval;
            b.m_sType = _sType;
            b.m_sParam = _sParam ?? "";
            lock (m_csLock)
            {
                int nAt = m_arrSchedule.FindIndex(x => ToDateTime(x.m_time) > dt);
                m_arrSchedule.Insert(nAt < 0 ? m_arrSchedule.Count : nAt, b);
            }
        }

        /// <summary>Year, month and day all 0: a time of day, placed before the dated items.</summary>
        static DateTime ToDateTime(MG_DATETIME t)
        {
            if (t.nYear == 0 && t.nMonth == 0 && t.nDay == 0)
                return new DateTime(1, 1, 1, t.nHour, t.nMinute, t.nSecond);
            return new DateTime(t.nYear, t.nMonth, t.nDay, t.nHour, t.nMinute, t.nSecond);
        }

        /// <summary>Removes one item, or the whole schedule with -1.</summary>
        public void ScheduleRemove(int _nItem)
        {
            lock (m_csLock)
            {
                if (_nItem == -1)
                    m_arrSchedule.Clear();
                else if (_nItem < 0 || _nItem >= m_arrSchedule.Count)
                    throw new ArgumentOutOfRangeException("_nItem");
                else
                    m_arrSchedule.RemoveAt(_nItem);
            }
        }
        #endregion

        #region File properties (character generator)
        /// <summary>
        /// Stores a property of an entry: "user-props" with "" clears them all; a value of attributes
        /// (name='value' ...) sets the property's children of those names; any other value is the value.
        /// </summary>
        void SetEntryProps(CPlaylistEntry entry, string _sName, string _sValue)
        {
            if (string.IsNullOrEmpty(_sName))
                throw new ArgumentException("No property name");
            if (_sName == "user-props" && _sValue.Length == 0)
                entry.m_mapProps.Clear();
            else if (m_reAttributes.IsMatch(_sValue))
            {
                if (!entry.m_mapProps.ContainsKey(_sName))
                    entry.m_mapProps[_sName] = "";
                foreach (Match m in Regex.Matches(_sValue, @"([\w-]+)='([^']*)'"))
                    entry.m_mapProps[_sName + "::" + m.Groups[1].Value] = m.Groups[2].Value;
            }
            else
                entry.m_mapProps[_sName] = _sValue;
        }

        /// <summary>Names of the children of a property ("" for the top level), in the order they were set.</summary>
        static List<string> ChildProps(CPlaylistEntry entry, string _sParent)
        {
            List<string> arrNames = new List<string>();
            string sPrefix = _sParent.Length == 0 ? "" : _sParent + "::";
            foreach (string sKey in entry.m_mapProps.Keys)
            {
                if (!sKey.StartsWith(sPrefix, StringComparison.Ordinal))
                    continue;
                string sRest = sKey.Substring(sPrefix.Length);
                int nSep = sRest.IndexOf("::", StringComparison.Ordinal);
                string sChild = nSep < 0 ? sRest : sRest.Substring(0, nSep);
                if (sChild.Length > 0 && !arrNames.Contains(sChild))
                    arrNames.Add(sChild);
            }
            return arrNames;
        }

        public void GetFilePropsCount(int _nIndex, string _sParent, ref int _nCount)
        {
            lock (m_csLock)
                _nCount = ChildProps(Entry(_nIndex), _sParent ?? "").Count;
        }

        public void GetFilePropsByIndex(int _nIndex, string _sParent, int _nProp, ref string _sName, ref string _sValue)
        {
            lock (m_csLock)
            {
                CPlaylistEntry entry = Entry(_nIndex);
                List<string> arrNames = ChildProps(entry, _sParent ?? "");
                if (_nProp < 0 || _nProp >= arrNames.Count)
                    throw new ArgumentOutOfRangeException("_nProp");
                _sName = arrNames[_nProp];
                string sFull = string.IsNullOrEmpty(_sParent) ? _sName : _sParent + "::" + _sName;
                if (!entry.m_mapProps.TryGetValue(sFull, out _sValue))
                    _sValue = "";
            }
        }
        #endregion
    }
}

// Stand-in for the SDK's MGPLAYOUTLib library: what the WPF playout (003) calls beside the rest: the
// preview interface of the playout, the playout mode, and filters inserted into the playout (the character
// generator), kept in order and reported back.
using System;
using System.Collections.Generic;

namespace MGPLAYOUTLib
{
    public enum eMGPlayoutMode
    {
        eMP_MODE_PLAYLIST = 0,
    }

    public enum eMGFilterType
    {
        eMGFT_INSERT_FILTER = 0,
    }

    /// <summary>The playout's own preview switches.</summary>
    public partial interface IMGPreview
    {
        void EnableVideo(int _nIndex, int _bEnable);
        void EnableAudio(int _nIndex, int _bEnable);
    }

    public partial class CoMGPlayoutClass : IMGPreview
    {
        eMGPlayoutMode m_ePlayoutMode;
        readonly List<KeyValuePair<string, object>> m_arrFilters = new List<KeyValuePair<string, object>>();

        public void SetPlayoutMode(eMGPlayoutMode _eMode)
        {
            if (!Enum.IsDefined(typeof(eMGPlayoutMode), _eMode))
                throw new ArgumentOutOfRangeException("_eMode");
            m_ePlayoutMode = _eMode;
        }

        /// <summary>Inserts a filter object under a name; a missing filter or a name used twice is refused.</summary>
        public void AddFilter(eMGFilterType _eType, object _pFilter, string _sName)
        {
            if (_pFilter == null)
                throw new ArgumentNullException("_pFilter");
            foreach (KeyValuePair<string, object> pair in m_arrFilters)
                if (pair.Key == _sName)
                    throw new ArgumentException("Filter already added: " + _sName, "_sName");
            m_arrFilters.Add(new KeyValuePair<string, object>(_sName, _pFilter));
        }

        public eMGPlayoutMode PlayoutMode { get { return m_ePlayoutMode; } }
        public List<KeyValuePair<string, object>> Filters { get { return m_arrFilters; } }
    }
}

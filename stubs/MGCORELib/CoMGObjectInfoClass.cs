// Stand-in for the SDK's MGCORELib library: the object list as a plain managed class (no COM here).
// It lists the objects that running programs have Init-ed, read from the shared folder of
// stubs/Shared/StubObjects.cs. The list is taken at GetObjectsCount; the other calls read that snapshot.
// CoMGObjectInfo and CoMGObjectInfoClass are both creatable (the samples use either name).
using System;
using System.Collections.Generic;
using System.Diagnostics;
using StubSupport;

namespace MGCORELib
{
    public interface IMGObjectsInfo
    {
        void GetObjectsCount(out int _nCount, int _nCategory);
        void GetObjectName(int _nIndex, out string _sName);
    }

    /// <summary>An object of another program: what the list knows of it.</summary>
    public partial class CoMGRemoteObject
    {
        public string Name;
        public string MediaType;
        public int ProcessId;
    }

    public partial class CoMGObjectInfo : IMGObjectsInfo
    {
        List<StubObjectEntry> m_arrObjects = new List<StubObjectEntry>();

        /// <summary>Takes the list: category 0 counts every object, kObjCatMGSink the ones others take
        /// media from (previews and captures only take media, so they are left out).</summary>
        public void GetObjectsCount(out int _nCount, int _nCategory)
        {
            if (!Enum.IsDefined(typeof(eMGObjectsCategory), _nCategory))
                throw new ArgumentException("Bad object category: " + _nCategory);
            List<StubObjectEntry> arrAll = StubObjects.List();
            m_arrObjects = new List<StubObjectEntry>();
            foreach (StubObjectEntry entry in arrAll)
            {
                if (_nCategory == (int)eMGObjectsCategory.kObjCatMGSink && (entry.Category == "MGPreview" || entry.Category == "MGCapture"))
                    continue;
                m_arrObjects.Add(entry);
            }
            _nCount = m_arrObjects.Count;
        }

        StubObjectEntry Entry(int _nIndex)
        {
            if (_nIndex < 0 || _nIndex >= m_arrObjects.Count)
                throw new ArgumentOutOfRangeException("_nIndex");
            return m_arrObjects[_nIndex];
        }

        public void GetObjectName(int _nIndex, out string _sName) { _sName = Entry(_nIndex).Name; }
        public void GetObjectMT(int _nIndex, out string _sMediaType) { _sMediaType = Entry(_nIndex).MediaType; }

        public void IsLocalObject(int _nIndex, out int _bLocal)
        {
            _bLocal = Entry(_nIndex).ProcessId == Process.GetCurrentProcess().Id ? 1 : 0;
        }

        public void IsRunning(int _nIndex, out int _bRunning) { _bRunning = Entry(_nIndex).Running ? 1 : 0; }

        /// <summary>The object itself when it lives in this program, else a plain record of it.</summary>
        public void GetObject(int _nIndex, out object _pObject)
        {
            StubObjectEntry entry = Entry(_nIndex);
            if (entry.Object != null)
            {
                _pObject = entry.Object;
                return;
            }
            CoMGRemoteObject remote = new CoMGRemoteObject();
            remote.Name = entry.Name;
            remote.MediaType = entry.MediaType;
            remote.ProcessId = entry.ProcessId;
            _pObject = remote;
        }
    }

    public partial class CoMGObjectInfoClass : CoMGObjectInfo
    {
    }
}

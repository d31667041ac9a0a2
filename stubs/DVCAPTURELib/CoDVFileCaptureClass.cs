// Stand-in for the SDK's DVCAPTURELib library: the DV file capture object as a plain managed class (no COM
// here). Nothing is encoded: the object keeps the encode type it is told and a file it is told to write is
// written (see MLCAPTUREASFLib/CaptureFile.cs).
using System;
using System.Collections.Generic;
using System.Text;
using StubSupport;

namespace DVCAPTURELib
{
    /// <summary>The DV encoders; the samples' two spellings of each share its value.</summary>
    public enum eDVEncodeType
    {
        DVCAPTURELib_DV_ENCODE_TYPE_MS_DVSD = 0,
        eDVProcessingMS = 0,
        DVCAPTURELib_DV_ENCODE_TYPE_ML_DVSD = 1,
        eDVProcessing25 = 1,
        DVCAPTURELib_DV_ENCODE_TYPE_ML_DV25 = 2,
        eDVProcessing25_50 = 2,
        DVCAPTURELib_DV_ENCODE_TYPE_ML_DV50 = 3,
        eDVProcessing50 = 3,
        DVCAPTURELib_DV_ENCODE_TYPE_ML_DVHD720NTSC = 4,
        eDVProcessingHD720 = 4,
        DVCAPTURELib_DV_ENCODE_TYPE_ML_DVHD1080PAL = 5,
        eDVProcessingHD1080 = 5,
    }

    public struct MG_CAPTURE_STAT
    {
        public string bsFileName;
        public double dblDuration;
        public long llFileSize;
    }

    public partial class CoDVFileCapture : CoDVFileCaptureClass
    {
    }

    public partial class CoDVFileCaptureClass
    {
        eDVEncodeType m_eEncodeType = eDVEncodeType.DVCAPTURELib_DV_ENCODE_TYPE_MS_DVSD;
        object m_objSource;
        string m_sName;
        string m_sFileName;
        bool m_bStarted;
        readonly List<string> m_arrFiles = new List<string>();
        readonly CaptureFile m_file;

        public CoDVFileCaptureClass()
        {
            m_file = new CaptureFile(Header, true);
        }

        byte[] Header()
        {
            return CaptureFile.Header(Encoding.ASCII.GetBytes("RIFF\0\0\0\0AVI LIST"), "DV stand-in\nencode=" + m_eEncodeType);
        }

        public void SetDVEncodeType(eDVEncodeType _eType, int _nFlags)
        {
            if (!Enum.IsDefined(typeof(eDVEncodeType), _eType))
                throw new ArgumentOutOfRangeException("_eType");
            if (m_bStarted)
                throw new InvalidOperationException("Stop the capture first");
            m_eEncodeType = _eType;
        }

        public void SetFileName(string _bsFileName, int _nFlags)
        {
            if (string.IsNullOrEmpty(_bsFileName))
                throw new ArgumentException("No file name", "_bsFileName");
            m_sFileName = _bsFileName;
        }

        public void Init(object _pSource, string _bsName)
        {
            if (_pSource == null)
                throw new ArgumentNullException("_pSource");
            m_objSource = _pSource;
            m_sName = _bsName;
        }

        public void Start(int _nFlags)
        {
            if (m_objSource == null)
                throw new InvalidOperationException("Capture is not initialized");
            if (m_sFileName == null)
                throw new InvalidOperationException("No file name set");
            if (m_bStarted)
                return;
            m_file.Start(m_sFileName);
            m_arrFiles.Add(m_sFileName);
            m_bStarted = true;
        }

        public void SwitchToNext(string _bsNextFile, ref MG_CAPTURE_STAT _pStat)
        {
            if (!m_bStarted)
                throw new InvalidOperationException("Capture is not started");
            _pStat = new MG_CAPTURE_STAT();
            _pStat.bsFileName = m_file.Switch(_bsNextFile, out _pStat.dblDuration, out _pStat.llFileSize);
            m_arrFiles.Add(m_file.Path);
        }

        public void Stop()
        {
            m_file.Stop();
            m_bStarted = false;
        }

        public void Close()
        {
            Stop();
            m_objSource = null;
            m_sFileName = null;
        }

        public eDVEncodeType EncodeType { get { return m_eEncodeType; } }
        public object Source { get { return m_objSource; } }
        public string Name { get { return m_sName; } }
        public bool IsStarted { get { return m_bStarted; } }
        public string[] Files { get { return m_arrFiles.ToArray(); } }
    }
}

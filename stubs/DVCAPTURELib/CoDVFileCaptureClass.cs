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
        readonly CaptureSession m_session;

        public CoDVFileCaptureClass()
        {
            m_session = new CaptureSession(Header, true);
        }

        byte[] Header()
        {
            return CaptureFile.Header(Encoding.ASCII.GetBytes("RIFF\0\0\0\0AVI LIST"), "DV stand-in\nencode=" + m_eEncodeType);
        }

        public void SetDVEncodeType(eDVEncodeType _eType, int _nFlags)
        {
            if (!Enum.IsDefined(typeof(eDVEncodeType), _eType))
                throw new ArgumentOutOfRangeException("_eType");
            if (m_session.Started)
                throw new InvalidOperationException("Stop the capture first");
            m_eEncodeType = _eType;
        }

        public void SetFileName(string _bsFileName, int _nFlags) { m_session.SetFileName(_bsFileName); }

        public void Init(object _pSource, string _bsName) { m_session.Init(_pSource, _bsName); }

        public void Start(int _nFlags) { m_session.Start(); }

        public void SwitchToNext(string _bsNextFile, ref MG_CAPTURE_STAT _pStat)
        {
            _pStat = new MG_CAPTURE_STAT();
            _pStat.bsFileName = m_session.Switch(_bsNextFile, out _pStat.dblDuration, out _pStat.llFileSize);
        }

        public void Stop() { m_session.Stop(); }

        public void Close() { m_session.Close(); }

        public eDVEncodeType EncodeType { get { return m_eEncodeType; } }
        public object Source { get { return m_session.Source; } }
        public string Name { get { return m_session.Name; } }
        public bool IsStarted { get { return m_session.Started; } }
        public string[] Files { get { return m_session.Files.ToArray(); } }
    }
}

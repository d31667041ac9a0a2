// Stand-in for the SDK's AVICAPTURELib library: the AVI capture object as a plain managed class (no COM
// here). Nothing is encoded: the object keeps the codecs and format it is told and a file it is told to
// write is written as a RIFF/AVI-headed file (see MLCAPTUREASFLib/CaptureFile.cs).
// Codec and format lists are a short fixed list:
//   video codecs: Xvid MPEG-4 Codec, DivX MPEG-4 Codec, Motion JPEG Codec
//   audio codecs: <Uncompressed> (set as the empty name ""), MPEG Layer-3, IMA ADPCM, each with its
//   own short list of audio formats
using System;
using System.Collections.Generic;
using System.Text;
using StubSupport;

namespace AVICAPTURELib
{
    public struct MG_CAPTURE_STAT
    {
        public string bsFileName;
        public double dblDuration;
        public long llFileSize;
    }

    public partial class CoAVICapture : CoAVICaptureClass
    {
    }

    public partial class CoAVICaptureClass
    {
        static readonly string[] s_arrVideo = { "Xvid MPEG-4 Codec", "DivX MPEG-4 Codec", "Motion JPEG Codec" };
        /// <summary>Listed names; the first, "&lt;Uncompressed&gt;", is set as "".</summary>
        static readonly string[] s_arrAudio = { "<Uncompressed>", "MPEG Layer-3", "IMA ADPCM" };
        static readonly string[][] s_arrAudioFormats =
        {
            new string[] { "48000 Hz, 16 Bit, Stereo", "44100 Hz, 16 Bit, Stereo", "32000 Hz, 16 Bit, Stereo" },
            new string[] { "128 kBit/s, 48000 Hz, Stereo", "192 kBit/s, 48000 Hz, Stereo" },
            new string[] { "48000 Hz, 4 Bit, Stereo" },
        };

        string m_sVideoCodec = s_arrVideo[0];
        int m_nAudioCodec;
        int m_nAudioFormat;
        readonly CaptureSession m_session;

        public CoAVICaptureClass()
        {
            m_session = new CaptureSession(Header, true);
        }

        byte[] Header()
        {
            byte[] arrMagic = Encoding.ASCII.GetBytes("RIFF\0\0\0\0AVI LIST");
            return CaptureFile.Header(arrMagic, "AVI stand-in\nvideo=" + m_sVideoCodec + "\naudio=" + AudioCodec + "\nformat=" + s_arrAudioFormats[m_nAudioCodec][m_nAudioFormat]);
        }

        // ---- codec and format lists ----

        public void GetVideoCodecCount(ref int _pnCount) { _pnCount = s_arrVideo.Length; }

        public void GetVideoCodecName(int _nIndex, ref string _pbsName)
        {
            if (_nIndex < 0 || _nIndex >= s_arrVideo.Length)
                throw new ArgumentOutOfRangeException("_nIndex");
            _pbsName = s_arrVideo[_nIndex];
        }

        public void GetAudioCodecCount(ref int _pnCount) { _pnCount = s_arrAudio.Length; }

        public void GetAudioCodecName(int _nIndex, ref string _pbsName)
        {
            if (_nIndex < 0 || _nIndex >= s_arrAudio.Length)
                throw new ArgumentOutOfRangeException("_nIndex");
            _pbsName = s_arrAudio[_nIndex];
        }

        /// <summary>The formats of the audio codec set last.</summary>
        public void GetAudioFormatCount(ref int _pnCount) { _pnCount = s_arrAudioFormats[m_nAudioCodec].Length; }

        public void GetAudioFormatName(int _nIndex, ref string _pbsName)
        {
            if (_nIndex < 0 || _nIndex >= s_arrAudioFormats[m_nAudioCodec].Length)
                throw new ArgumentOutOfRangeException("_nIndex");
            _pbsName = s_arrAudioFormats[m_nAudioCodec][_nIndex];
        }

        /// <summary>The first codec of the type (0 video, 1 audio) whose name contains the text, any case;
        /// when none does, the name is left as it was.</summary>
        public void FindCodec(int _nType, string _bsText, int _nFlags, ref string _pbsName)
        {
            if (_nType != 0 && _nType != 1)
                throw new ArgumentOutOfRangeException("_nType");
            if (string.IsNullOrEmpty(_bsText))
                throw new ArgumentException("No text to look for", "_bsText");
            string[] arrNames = _nType == 0 ? s_arrVideo : s_arrAudio;
            for (int i = _nType == 0 ? 0 : 1; i < arrNames.Length; i++)
            {
                if (arrNames[i].IndexOf(_bsText, StringComparison.OrdinalIgnoreCase) >= 0)
                {
                    _pbsName = arrNames[i];
                    return;
                }
            }
        }

        // ---- settings ----

        public void SetVideoCodec(string _bsName)
        {
            if (m_session.Started)
                throw new InvalidOperationException("Stop the capture first");
            if (Array.IndexOf(s_arrVideo, _bsName) < 0)
                throw new ArgumentException("Unknown video codec: " + _bsName);
            m_sVideoCodec = _bsName;
        }

        /// <summary>"" is uncompressed audio; the list entry "&lt;Uncompressed&gt;" is not a codec name.</summary>
        public void SetAudioCodec(string _bsName)
        {
            if (m_session.Started)
                throw new InvalidOperationException("Stop the capture first");
            int nCodec = _bsName == "" ? 0 : Array.IndexOf(s_arrAudio, _bsName);
            if (nCodec <= 0 && _bsName != "")
                throw new ArgumentException("Unknown audio codec: " + _bsName);
            if (nCodec != m_nAudioCodec)
                m_nAudioFormat = 0;
            m_nAudioCodec = nCodec;
        }

        public void SetAudioFormat(int _nIndex)
        {
            if (_nIndex < 0 || _nIndex >= s_arrAudioFormats[m_nAudioCodec].Length)
                throw new ArgumentOutOfRangeException("_nIndex");
            m_nAudioFormat = _nIndex;
        }

        public void SetFileName(string _bsFileName, int _nFlags) { m_session.SetFileName(_bsFileName); }

        // ---- run state ----

        public void Init(object _pSource, string _bsName) { m_session.Init(_pSource, _bsName); }

        public void Start(int _nFlags) { m_session.Start(); }

        public void SwitchToNext(string _bsNextFile, ref MG_CAPTURE_STAT _pStat)
        {
            _pStat = new MG_CAPTURE_STAT();
            _pStat.bsFileName = m_session.Switch(_bsNextFile, out _pStat.dblDuration, out _pStat.llFileSize);
        }

        public void Stop() { m_session.Stop(); }

        public void Close() { m_session.Close(); }

        // ---- what the object was told, read back ----

        public string VideoCodec { get { return m_sVideoCodec; } }
        /// <summary>The audio codec set: "" for uncompressed.</summary>
        public string AudioCodec { get { return m_nAudioCodec == 0 ? "" : s_arrAudio[m_nAudioCodec]; } }
        public int AudioFormat { get { return m_nAudioFormat; } }
        public object Source { get { return m_session.Source; } }
        public string Name { get { return m_session.Name; } }
        public bool IsStarted { get { return m_session.Started; } }
        public string[] Files { get { return m_session.Files.ToArray(); } }
    }
}

// Part of the stand-ins for the SDK's MLCAPTUREASFLib, AVICAPTURELib and DVCAPTURELib libraries (compiled
// into each of the three): the file a capture object writes while started. Nothing is encoded: the file
// gets a short header of its container kind naming the settings, then one small block of bytes per
// 200 ms while the capture runs; SwitchToNext ends the file and goes on in the next one.
// CaptureSession is the run state that the AVI and DV file captures share.
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Threading;

namespace StubSupport
{
    internal class CaptureFile
    {
        readonly object m_lock = new object();
        readonly Func<byte[]> m_fnHeader;
        readonly bool m_bRiff;
        FileStream m_stream;
        Timer m_timer;
        DateTime m_dtFileStart;
        int m_nBlocks;
        int m_nSwitches;
        string m_sPath;
        string m_sFirstPath;

        /// <summary>fnHeader gives the bytes a file starts with; bRiff patches a RIFF size field at Close.</summary>
        public CaptureFile(Func<byte[]> fnHeader, bool bRiff)
        {
            m_fnHeader = fnHeader;
            m_bRiff = bRiff;
        }

        public string Path { get { return m_sPath; } }
        public bool IsOpen { get { return m_stream != null; } }

        public void Start(string sPath)
        {
            if (string.IsNullOrEmpty(sPath))
                throw new ArgumentException("No file name");
            lock (m_lock)
            {
                m_sFirstPath = sPath;
                m_nSwitches = 0;
                Open(sPath);
                m_timer = new Timer(OnTick, null, 200, 200);
            }
        }

        void Open(string sPath)
        {
            m_stream = new FileStream(sPath, FileMode.Create, FileAccess.Write, FileShare.Read);
            byte[] arrHeader = m_fnHeader();
            m_stream.Write(arrHeader, 0, arrHeader.Length);
            m_stream.Flush();
            m_sPath = sPath;
            m_dtFileStart = DateTime.UtcNow;
            m_nBlocks = 0;
        }

        void OnTick(object state)
        {
            lock (m_lock)
            {
                if (m_stream == null)
                    return;
                byte[] arrBlock = Encoding.ASCII.GetBytes(string.Format("BLK {0,8} {1,12:0.000}\n", m_nBlocks, (DateTime.UtcNow - m_dtFileStart).TotalSeconds));
                m_stream.Write(arrBlock, 0, arrBlock.Length);
                m_stream.Flush();
                m_nBlocks++;
            }
        }

        void CloseFile(out double dblDuration, out long llSize)
        {
            dblDuration = (DateTime.UtcNow - m_dtFileStart).TotalSeconds;
            if (m_bRiff && m_stream.Length >= 8)
            {
                m_stream.Seek(4, SeekOrigin.Begin);
                byte[] arrSize = BitConverter.GetBytes((uint)(m_stream.Length - 8));
                m_stream.Write(arrSize, 0, 4);
            }
            llSize = m_stream.Length;
            m_stream.Dispose();
            m_stream = null;
        }

        /// <summary>Ends the current file and goes on in sNext, or, when empty, in name_001.ext, name_002.ext ...</summary>
        public string Switch(string sNext, out double dblDuration, out long llSize)
        {
            lock (m_lock)
            {
                if (m_stream == null)
                    throw new InvalidOperationException("Capture is not started");
                if (string.IsNullOrEmpty(sNext))
                {
                    m_nSwitches++;
                    sNext = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(m_sFirstPath)),
                        System.IO.Path.GetFileNameWithoutExtension(m_sFirstPath) + "_" + m_nSwitches.ToString("000") + System.IO.Path.GetExtension(m_sFirstPath));
                }
                string sDone = m_sPath;
                CloseFile(out dblDuration, out llSize);
                Open(sNext);
                return sDone;
            }
        }

        public void Stop()
        {
            lock (m_lock)
            {
                if (m_timer != null)
                    m_timer.Dispose();
                m_timer = null;
                if (m_stream == null)
                    return;
                double dblDuration;
                long llSize;
                CloseFile(out dblDuration, out llSize);
            }
        }

        /// <summary>Header helper: the container's magic bytes followed by settings as text lines.</summary>
        public static byte[] Header(byte[] arrMagic, string sText)
        {
            byte[] arrText = Encoding.UTF8.GetBytes(sText + "\n");
            byte[] arrAll = new byte[arrMagic.Length + arrText.Length];
            Buffer.BlockCopy(arrMagic, 0, arrAll, 0, arrMagic.Length);
            Buffer.BlockCopy(arrText, 0, arrAll, arrMagic.Length, arrText.Length);
            return arrAll;
        }
    }

    /// <summary>Source, file name and the files written of a file capture: Init, SetFileName, Start,
    /// Switch, Stop and Close with the checks the AVI and DV captures share.</summary>
    internal class CaptureSession
    {
        readonly CaptureFile m_file;
        public object Source;
        public string Name;
        public string FileName;
        public bool Started;
        public readonly List<string> Files = new List<string>();

        public CaptureSession(Func<byte[]> fnHeader, bool bRiff)
        {
            m_file = new CaptureFile(fnHeader, bRiff);
        }

        public void SetFileName(string _bsFileName)
        {
            if (string.IsNullOrEmpty(_bsFileName))
                throw new ArgumentException("No file name", "_bsFileName");
            FileName = _bsFileName;
        }

        public void Init(object _pSource, string _bsName)
        {
            if (_pSource == null)
                throw new ArgumentNullException("_pSource");
            Source = _pSource;
            Name = _bsName;
        }

        public void Start()
        {
            if (Source == null)
                throw new InvalidOperationException("Capture is not initialized");
            if (FileName == null)
                throw new InvalidOperationException("No file name set");
            if (Started)
                return;
            m_file.Start(FileName);
            Files.Add(FileName);
            Started = true;
        }

        /// <summary>Ends the current file and goes on in the next; gives the name of the file ended.</summary>
        public string Switch(string _bsNextFile, out double dblDuration, out long llSize)
        {
            if (!Started)
                throw new InvalidOperationException("Capture is not started");
            string sDone = m_file.Switch(_bsNextFile, out dblDuration, out llSize);
            Files.Add(m_file.Path);
            return sDone;
        }

        public void Stop()
        {
            m_file.Stop();
            Started = false;
        }

        public void Close()
        {
            Stop();
            Source = null;
            FileName = null;
        }
    }
}

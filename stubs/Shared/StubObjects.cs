// Part of the SDK stand-ins in stubs/ (compiled into each of them): the list of live objects that other
// programs can find. Each Init-ed object writes one small file into a shared folder (MG_STUB_OBJECTS,
// else mg-stub-objects under the temp folder) and removes it at Close; files of ended processes are
// skipped and cleared.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;

namespace StubSupport
{
    internal class StubObjectEntry
    {
        public string Name;
        public string MediaType;
        public string Category;
        public int ProcessId;
        public bool Running;
        public string FilePath;
        public object Object; // the live object itself when it was published in this process, else null
    }

    internal static class StubObjects
    {
        static readonly Dictionary<object, string> m_mapFiles = new Dictionary<object, string>();

        public static string Folder
        {
            get
            {
                string sPath = Environment.GetEnvironmentVariable("MG_STUB_OBJECTS");
                if (string.IsNullOrEmpty(sPath))
                    sPath = Path.Combine(Path.GetTempPath(), "mg-stub-objects");
                Directory.CreateDirectory(sPath);
                return sPath;
            }
        }

        /// <summary>Makes the object findable (or updates its entry) under its name.</summary>
        public static void Publish(object obj, string sName, string sMediaType, string sCategory, bool bRunning)
        {
            string sFile;
            lock (m_mapFiles)
            {
                if (!m_mapFiles.TryGetValue(obj, out sFile))
                {
                    sFile = Path.Combine(Folder, Process.GetCurrentProcess().Id + "-" + Guid.NewGuid().ToString("N") + ".obj");
                    m_mapFiles[obj] = sFile;
                }
            }
            File.WriteAllLines(sFile, new string[] { sName, sMediaType, sCategory, bRunning ? "1" : "0" });
            AppDomain.CurrentDomain.SetData(sFile, obj);
        }

        public static void Remove(object obj)
        {
            string sFile;
            lock (m_mapFiles)
            {
                if (!m_mapFiles.TryGetValue(obj, out sFile))
                    return;
                m_mapFiles.Remove(obj);
            }
            File.Delete(sFile);
            AppDomain.CurrentDomain.SetData(sFile, null);
        }

        /// <summary>The objects of live processes, oldest first.</summary>
        public static List<StubObjectEntry> List()
        {
            List<StubObjectEntry> arrList = new List<StubObjectEntry>();
            FileInfo[] arrFiles = new DirectoryInfo(Folder).GetFiles("*.obj");
            Array.Sort(arrFiles, (a, b) => a.CreationTimeUtc.CompareTo(b.CreationTimeUtc));
            foreach (FileInfo fi in arrFiles)
            {
                try
                {
                    int nPid = int.Parse(fi.Name.Substring(0, fi.Name.IndexOf('-')));
                    if (!IsAlive(nPid))
                    {
                        fi.Delete();
                        continue;
                    }
                    string[] arrLines = File.ReadAllLines(fi.FullName);
                    StubObjectEntry entry = new StubObjectEntry();
                    entry.Name = arrLines[0];
                    entry.MediaType = arrLines[1];
                    entry.Category = arrLines[2];
                    entry.Running = arrLines[3] == "1";
                    entry.ProcessId = nPid;
                    entry.FilePath = fi.FullName;
                    entry.Object = AppDomain.CurrentDomain.GetData(fi.FullName);
                    arrList.Add(entry);
                }
                catch (Exception)
                {
                    // A file being written or removed by another program is skipped this time.
                }
            }
            return arrList;
        }

        static bool IsAlive(int nPid)
        {
            try
            {
                return !Process.GetProcessById(nPid).HasExited;
            }
            catch (Exception)
            {
                return false;
            }
        }
    }
}

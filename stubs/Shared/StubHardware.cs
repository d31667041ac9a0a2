// Part of the SDK stand-ins in stubs/ (compiled into each of them): the hardware they list.
// There are no capture cards, decks or monitors here, so devices and their lines come from one plain
// text file, stubs/hardware.txt (copied beside each stand-in), or from the file that the environment
// variable MG_STUB_HARDWARE names (an empty file lists nothing).
// A line is KIND|DEVICE NAME|LINE;LINE;...   Lines starting with # are comments.
using System;
using System.Collections.Generic;
using System.IO;

namespace StubSupport
{
    internal class StubDevice
    {
        public string Kind;
        public string Name;
        public string[] Lines;
    }

    internal static class StubHardware
    {
        public static string FilePath
        {
            get
            {
                string sPath = Environment.GetEnvironmentVariable("MG_STUB_HARDWARE");
                if (!string.IsNullOrEmpty(sPath))
                    return sPath;
                return Path.Combine(Path.GetDirectoryName(typeof(StubHardware).Assembly.Location), "hardware.txt");
            }
        }

        /// <summary>Devices of one kind, in the order of the file.</summary>
        public static List<StubDevice> Devices(string sKind)
        {
            List<StubDevice> arrDevices = new List<StubDevice>();
            if (!File.Exists(FilePath))
                return arrDevices;
            foreach (string sLine in File.ReadAllLines(FilePath))
            {
                string sTrim = sLine.Trim();
                if (sTrim.Length == 0 || sTrim.StartsWith("#"))
                    continue;
                string[] arrParts = sTrim.Split('|');
                if (arrParts.Length < 2 || !string.Equals(arrParts[0].Trim(), sKind, StringComparison.OrdinalIgnoreCase))
                    continue;
                StubDevice dev = new StubDevice();
                dev.Kind = arrParts[0].Trim();
                dev.Name = arrParts[1].Trim();
                dev.Lines = arrParts.Length > 2 ? arrParts[2].Split(new char[] { ';' }, StringSplitOptions.RemoveEmptyEntries) : new string[0];
                for (int i = 0; i < dev.Lines.Length; i++)
                    dev.Lines[i] = dev.Lines[i].Trim();
                arrDevices.Add(dev);
            }
            return arrDevices;
        }

        /// <summary>The device of that kind and name; an unknown name is refused.</summary>
        public static StubDevice Find(string sKind, string sName)
        {
            foreach (StubDevice dev in Devices(sKind))
                if (dev.Name == sName)
                    return dev;
            throw new ArgumentException("No such device: " + sName);
        }
    }
}

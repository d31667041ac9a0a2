// Stand-in for the SDK's MLCHARGENLib library: the character generator as a plain managed class (no COM here).
// It renders nothing: it loads compositions from template files in its own plain text format (see
// templates/Broadcast.ml-cgc), keeps which compositions are shown and the item properties that display
// parameters set, and reports them back. Its static constructor writes the character generator's
// registry key (DemoMode, DemoPath = the templates folder beside this library) where the SDK's installer
// would have, when the values are absent.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Microsoft.Win32;

namespace MLCHARGENLib
{
    /// <summary>One composition of a loaded template file.</summary>
    public partial class CComposition
    {
        public string m_sName;
        public string m_sDescription = "";
        public string m_sFile;
        /// <summary>"item::property" -> value.</summary>
        public readonly Dictionary<string, string> m_mapProps = new Dictionary<string, string>();
        public bool m_bShown;
        public double m_dblEnterTime;
        public double m_dblShowTime;
        public double m_dblExitTime;
        public readonly Stopwatch m_watch = new Stopwatch();

        /// <summary>Shown now: a composition shown for a limited time hides itself when that has run out.</summary>
        public bool IsShown
        {
            get
            {
                if (!m_bShown)
                    return false;
                if (m_dblShowTime > 0 && m_watch.Elapsed.TotalSeconds >= m_dblEnterTime + m_dblShowTime + m_dblExitTime)
                    m_bShown = false;
                return m_bShown;
            }
        }
    }

    public partial class CoMLCharGenClass
    {
        /// <summary>The registry keys that the programs read for DemoMode and DemoPath.</summary>
        public static readonly string[] s_arrKeys =
        {
            "HKEY_CURRENT_USER\\Software\\MediaLooks\\MLCharGen",
            "HKEY_CURRENT_USER\\Software\\AlnoDex\\MLCharGen",
        };

        readonly List<CComposition> m_arrComps = new List<CComposition>();
        string m_sLoadedFile;
        int m_nExtraBuffer;
        int m_nKeyingMode;
        int m_nPropsPageCount;
        Form m_formProps;

        static CoMLCharGenClass()
        {
            try
            {
                string sTemplates = TemplatesFolder;
                foreach (string sKey in s_arrKeys)
                {
                    if (Registry.GetValue(sKey, "DemoMode", null) == null)
                        Registry.SetValue(sKey, "DemoMode", 0);
                    string sPath = Registry.GetValue(sKey, "DemoPath", null) as string;
                    if (string.IsNullOrEmpty(sPath) || !Directory.Exists(sPath))
                        Registry.SetValue(sKey, "DemoPath", sTemplates);
                }
            }
            catch (Exception)
            {
                // No writable registry: the programs then find no templates folder.
            }
        }

        /// <summary>The templates folder copied beside this library.</summary>
        public static string TemplatesFolder
        {
            get { return Path.Combine(Path.GetDirectoryName(typeof(CoMLCharGenClass).Assembly.Location), "templates"); }
        }

        /// <summary>Loads every composition of a template file in place of those loaded before.</summary>
        public void CompositionsLoadAll(string _sPath, int _nFlags)
        {
            if (string.IsNullOrEmpty(_sPath) || !File.Exists(_sPath))
                throw new FileNotFoundException("Composition file not found", _sPath);
            List<CComposition> arrComps = new List<CComposition>();
            CComposition comp = null;
            foreach (string sRaw in File.ReadAllLines(_sPath))
            {
                string sLine = sRaw.Trim();
                if (sLine.Length == 0 || sLine.StartsWith(";"))
                    continue;
                if (sLine.StartsWith("[") && sLine.EndsWith("]"))
                {
                    comp = new CComposition();
                    comp.m_sName = sLine.Substring(1, sLine.Length - 2).Trim();
                    comp.m_sFile = _sPath;
                    arrComps.Add(comp);
                    continue;
                }
                int nEq = sLine.IndexOf('=');
                if (comp == null || nEq <= 0)
                    throw new InvalidDataException("Not a composition file: " + _sPath);
                string sKey = sLine.Substring(0, nEq).Trim();
                string sValue = sLine.Substring(nEq + 1).Trim();
                if (sKey == "description")
                    comp.m_sDescription = sValue;
                else if (sKey.Contains("::"))
                    comp.m_mapProps[sKey] = sValue;
                else
                    throw new InvalidDataException("Not a composition file: " + _sPath);
            }
            if (arrComps.Count == 0)
                throw new InvalidDataException("No compositions in " + _sPath);
            m_arrComps.Clear();
            m_arrComps.AddRange(arrComps);
            m_sLoadedFile = _sPath;
        }

        public void CompositionsGetCount(out int _nCount) { _nCount = m_arrComps.Count; }

        /// <summary>The composition's name and its description.</summary>
        public void CompositionsGetByIndex(int _nIndex, out string _sName, out string _sDescription)
        {
            if (_nIndex < 0 || _nIndex >= m_arrComps.Count)
                throw new ArgumentOutOfRangeException("_nIndex");
            _sName = m_arrComps[_nIndex].m_sName;
            _sDescription = m_arrComps[_nIndex].m_sDescription;
        }

        /// <summary>
        /// Shows a composition (enter time of 0 or more) or hides it (negative enter time). The parameters
        /// are item::property='value' pairs; a content property names a text file, which must exist.
        /// A show time above 0 shows it for that long only.
        /// </summary>
        public void CompositionsDisplay(string _sName, string _sParams, double _dblEnterTime, double _dblShowTime, double _dblExitTime)
        {
            CComposition comp = Find(_sName);
            if (comp == null)
                throw new ArgumentException("No composition " + _sName, "_sName");
            Dictionary<string, string> mapSet = new Dictionary<string, string>();
            if (!string.IsNullOrEmpty(_sParams))
            {
                MatchCollection matches = Regex.Matches(_sParams, @"([\w\-]+::\w+)='([^']*)'");
                if (matches.Count == 0)
                    throw new ArgumentException("Bad parameters: " + _sParams, "_sParams");
                foreach (Match m in matches)
                {
                    string sKey = m.Groups[1].Value;
                    if (!comp.m_mapProps.ContainsKey(sKey))
                        throw new ArgumentException("No item property " + sKey + " in " + _sName, "_sParams");
                    if (sKey.EndsWith("::content") && !File.Exists(m.Groups[2].Value))
                        throw new FileNotFoundException("Content file not found", m.Groups[2].Value);
                    mapSet[sKey] = m.Groups[2].Value;
                }
            }
            foreach (KeyValuePair<string, string> pair in mapSet)
                comp.m_mapProps[pair.Key] = pair.Value;
            comp.m_bShown = _dblEnterTime >= 0;
            comp.m_dblEnterTime = Math.Abs(_dblEnterTime);
            comp.m_dblShowTime = _dblShowTime;
            comp.m_dblExitTime = _dblExitTime;
            comp.m_watch.Restart();
        }

        public void UseExtraBuffer(int _nUse) { m_nExtraBuffer = _nUse; }
        public void EnableKeyingMode(int _nEnable) { m_nKeyingMode = _nEnable; }

        /// <summary>
        /// Shows the property page: a plain modeless window listing the compositions and settings, owned by
        /// the form of the given window handle where there is one (0: no owner).
        /// </summary>
        public void ShowPropertiesPage(int _hWnd)
        {
            if (m_formProps == null || m_formProps.IsDisposed)
            {
                m_formProps = new Form();
                m_formProps.Name = "FormMLCharGenProps";
                m_formProps.Text = "Character generator properties";
                m_formProps.ClientSize = new System.Drawing.Size(320, 200);
                ListBox listBox = new ListBox();
                listBox.Name = "listBoxProps";
                listBox.Dock = DockStyle.Fill;
                m_formProps.Controls.Add(listBox);
            }
            ListBox list = (ListBox)m_formProps.Controls[0];
            list.Items.Clear();
            list.Items.Add("Extra buffer: " + m_nExtraBuffer);
            list.Items.Add("Keying mode: " + m_nKeyingMode);
            foreach (CComposition comp in m_arrComps)
                list.Items.Add(comp.m_sName + (comp.IsShown ? " (shown)" : ""));
            Control owner = _hWnd != 0 ? Control.FromHandle(new IntPtr(_hWnd)) : null;
            if (!m_formProps.Visible)
            {
                if (owner != null && owner.FindForm() != null)
                    m_formProps.Show(owner.FindForm());
                else
                    m_formProps.Show();
            }
            m_nPropsPageCount++;
        }

        CComposition Find(string _sName)
        {
            foreach (CComposition comp in m_arrComps)
                if (comp.m_sName == _sName)
                    return comp;
            return null;
        }

        // Read back by tests: what the programs told the character generator.
        public string LoadedFile { get { return m_sLoadedFile; } }
        public int ExtraBuffer { get { return m_nExtraBuffer; } }
        public int KeyingMode { get { return m_nKeyingMode; } }
        public int PropertiesPageCount { get { return m_nPropsPageCount; } }
        public Form PropertiesPage { get { return m_formProps; } }
        public bool IsShown(string _sName) { CComposition comp = Find(_sName); return comp != null && comp.IsShown; }
        public string ItemProp(string _sName, string _sItemProp) { CComposition comp = Find(_sName); string s = null; if (comp != null) comp.m_mapProps.TryGetValue(_sItemProp, out s); return s; }
    }

    /// <summary>The name some callers use for the character generator.</summary>
    public partial class CoMLCharGen : CoMLCharGenClass
    {
    }
}

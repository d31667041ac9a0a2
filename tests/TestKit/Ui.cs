using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Windows.Forms;

namespace TestKit
{
    /// <summary>
    /// Drives real forms from a test: pumps their messages, waits for conditions, and answers modal
    /// dialogs, so that a message box or a file dialog shown by the code under test never hangs a run.
    /// Message box texts are recorded in Messages; file dialogs take the next queued answer (or cancel).
    /// </summary>
    public static partial class Ui
    {
        public static readonly List<string> Messages = new List<string>();
        static readonly Queue<string> m_queueFiles = new Queue<string>();
        [ThreadStatic]
        static Timer m_timer;

        /// <summary>Starts answering dialogs on this thread and clears what was recorded.</summary>
        public static void Reset()
        {
            Messages.Clear();
            m_queueFiles.Clear();
            if (m_timer == null)
            {
                m_timer = new Timer();
                m_timer.Interval = 50;
                m_timer.Tick += delegate { AnswerDialogs(); };
                m_timer.Start();
            }
        }

        /// <summary>Shows the form as its program's start would and lets its Load run.</summary>
        public static T Show<T>(T form) where T : Form
        {
            Reset();
            form.Show();
            Pump(200);
            return form;
        }

        /// <summary>The path that the next file dialog is given, as if typed and confirmed.</summary>
        public static void AnswerFile(string sPath) { m_queueFiles.Enqueue(sPath); }

        public static void Pump(int nMilliseconds)
        {
            Stopwatch watch = Stopwatch.StartNew();
            do
            {
                Application.DoEvents();
                System.Threading.Thread.Sleep(10);
            } while (watch.ElapsedMilliseconds < nMilliseconds);
        }

        /// <summary>Pumps messages until the condition holds; false if it does not within the time.</summary>
        public static bool Until(Func<bool> fnCondition, int nMilliseconds = 5000)
        {
            Stopwatch watch = Stopwatch.StartNew();
            while (!fnCondition())
            {
                if (watch.ElapsedMilliseconds > nMilliseconds)
                    return false;
                Application.DoEvents();
                System.Threading.Thread.Sleep(10);
            }
            return true;
        }

        /// <summary>The display texts of a list's items (combo box, list box, list view items).</summary>
        public static string[] Texts(System.Collections.IEnumerable items)
        {
            List<string> arrTexts = new List<string>();
            foreach (object item in items)
                arrTexts.Add(item is ListViewItem ? ((ListViewItem)item).Text : item.ToString());
            return arrTexts.ToArray();
        }

        public static string LastMessage
        {
            get { return Messages.Count == 0 ? null : Messages[Messages.Count - 1]; }
        }

        /// <summary>A control of the form by its Name, searched through all children.</summary>
        public static T Find<T>(Control parent, string sName) where T : Control
        {
            Control[] arrFound = parent.Controls.Find(sName, true);
            if (arrFound.Length == 0)
                throw new ArgumentException("No control " + sName);
            return (T)arrFound[0];
        }

        /// <summary>A private field of an object (the form's SDK objects and controls).</summary>
        public static T Field<T>(object obj, string sName)
        {
            for (Type t = obj.GetType(); t != null; t = t.BaseType)
            {
                FieldInfo fi = t.GetField(sName, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public);
                if (fi != null)
                    return (T)fi.GetValue(obj);
            }
            throw new ArgumentException("No field " + sName);
        }

        static void AnswerDialogs()
        {
            foreach (Form form in new List<Form>(EnumerateForms()))
            {
                string sType = form.GetType().Name;
                if (sType == "MessageBoxForm")
                {
                    FieldInfo fi = form.GetType().GetField("msgbox_text", BindingFlags.Instance | BindingFlags.NonPublic);
                    Messages.Add((string)fi.GetValue(form));
                    form.DialogResult = DialogResult.OK;
                    form.Close();
                }
                else if (form.Modal && form.Visible && HasFileLabel(form))
                {
                    // Mono's file dialog: the file name box is its one editable combo box (the file
                    // types list is a drop-down list); the buttons read Open/Save, with or without '&'.
                    ComboBox box = FileNameBox(form);
                    if (box != null && m_queueFiles.Count > 0)
                    {
                        box.Text = m_queueFiles.Dequeue();
                        FindButton(form, "&Open", "&Save", "Open", "Save").PerformClick();
                    }
                    else
                        FindButton(form, "&Cancel", "Cancel").PerformClick();
                }
            }
        }

        static IEnumerable<Form> EnumerateForms()
        {
            foreach (Form form in Application.OpenForms)
                yield return form;
        }

        static ComboBox FileNameBox(Control parent)
        {
            foreach (Control c in parent.Controls)
                if (c.GetType() == typeof(ComboBox) && ((ComboBox)c).DropDownStyle == ComboBoxStyle.DropDown)
                    return (ComboBox)c;
            return null;
        }

        static bool HasFileLabel(Control parent)
        {
            foreach (Control c in parent.Controls)
                if (c is Label && c.Text.StartsWith("File name", StringComparison.OrdinalIgnoreCase))
                    return true;
            return false;
        }

        static Button FindButton(Control parent, params string[] arrTexts)
        {
            foreach (Control c in parent.Controls)
            {
                if (c is Button && Array.IndexOf(arrTexts, c.Text) >= 0)
                    return (Button)c;
                Button inner = FindButton(c, arrTexts);
                if (inner != null)
                    return inner;
            }
            return null;
        }

        /// <summary>A fresh copy of a file of tests/data in a new temporary folder.</summary>
        public static string DataFile(string sName)
        {
            string sSource = Path.Combine(Path.GetDirectoryName(typeof(Ui).Assembly.Location), "data", sName);
            string sDir = Path.Combine(Path.GetTempPath(), "mgtest-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(sDir);
            string sTarget = Path.Combine(sDir, sName);
            File.Copy(sSource, sTarget);
            return sTarget;
        }

        /// <summary>Points the stand-ins at a hardware list of these lines (none: an empty list).</summary>
        public static void Hardware(params string[] arrLines)
        {
            string sPath = Path.Combine(Path.GetTempPath(), "mgtest-hw-" + Guid.NewGuid().ToString("N") + ".txt");
            File.WriteAllLines(sPath, arrLines);
            Environment.SetEnvironmentVariable("MG_STUB_HARDWARE", sPath);
        }

        /// <summary>Back to the stand-ins' own hardware list.</summary>
        public static void DefaultHardware()
        {
            Environment.SetEnvironmentVariable("MG_STUB_HARDWARE", null);
        }
    }
}

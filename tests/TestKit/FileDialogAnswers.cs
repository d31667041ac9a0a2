using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace TestKit
{
    public static partial class Ui
    {
        /// <summary>
        /// Mono's file dialogs with a filter list hold two plain combo boxes (the file types list first, a
        /// drop-down list, then the file name box) and label their confirm button "Save" or "Open" (no
        /// mnemonic). From this call on, this thread's dialog answerer types a queued AnswerFile path into
        /// the file name box and confirms (or cancels when none is queued) in any such dialog; message boxes
        /// are answered as before.
        /// </summary>
        public static void AnswerFileDialogs()
        {
            if (m_timer != null && "files".Equals(m_timer.Tag))
                return;
            if (m_timer != null)
                m_timer.Dispose();
            m_timer = new Timer();
            m_timer.Tag = "files";
            m_timer.Interval = 50;
            m_timer.Tick += delegate
            {
                foreach (Form form in new List<Form>(EnumerateForms()))
                {
                    if (!form.Modal || !form.Visible || !HasFileLabel(form))
                        continue;
                    ComboBox box = null;
                    foreach (Control c in form.Controls)
                        if (c.GetType() == typeof(ComboBox) && ((ComboBox)c).DropDownStyle == ComboBoxStyle.DropDown)
                            box = (ComboBox)c;
                    if (box != null && m_queueFiles.Count > 0)
                    {
                        box.Text = m_queueFiles.Dequeue();
                        FindButton(form, "&Open", "&Save", "Open", "Save").PerformClick();
                    }
                    else
                        FindButton(form, "&Cancel", "Cancel").PerformClick();
                    return;
                }
                AnswerDialogs();
            };
            m_timer.Start();
        }
    }
}

using System;
using System.Windows.Forms;

namespace TestKit
{
    public static partial class Ui
    {
        /// <summary>
        /// This Mono labels the file dialogs' confirm button "Open" or "Save" (no mnemonic) and lists the
        /// file type box before the file name box, so AnswerDialogs cannot answer them. From this call on,
        /// this thread's dialog answerer answers a file dialog itself (the next AnswerFile path into the box
        /// beside "File name:", then Open/Save; cancelled without one) and leaves message boxes to
        /// AnswerDialogs.
        /// </summary>
        public static void AnswerSaveDialogs()
        {
            if (m_timer != null && "save".Equals(m_timer.Tag))
                return;
            if (m_timer != null)
                m_timer.Dispose();
            m_timer = new Timer();
            m_timer.Tag = "save";
            m_timer.Interval = 50;
            m_timer.Tick += delegate
            {
                foreach (Form form in new System.Collections.Generic.List<Form>(EnumerateForms()))
                {
                    Button save = form.Modal && FindFileBox(form) != null ? FindButton(form, "Save", "&Save", "Open", "&Open") : null;
                    if (save == null)
                        continue;
                    if (m_queueFiles.Count == 0)
                    {
                        FindButton(form, "&Cancel", "Cancel").PerformClick();
                        return;
                    }
                    FileNameBox(form).Text = m_queueFiles.Dequeue();
                    save.PerformClick();
                    return;
                }
                AnswerDialogs();
            };
            m_timer.Start();
        }

        static ComboBox FileNameBox(Form form)
        {
            Label label = null;
            foreach (Control c in form.Controls)
                if (c is Label && c.Text.StartsWith("File name", StringComparison.OrdinalIgnoreCase))
                    label = (Label)c;
            ComboBox best = null;
            foreach (Control c in form.Controls)
                if (c.GetType() == typeof(ComboBox) && (best == null || Math.Abs(c.Top - label.Top) < Math.Abs(best.Top - label.Top)))
                    best = (ComboBox)c;
            return best;
        }
    }
}

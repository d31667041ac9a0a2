using System.Reflection;
using System.Windows.Forms;

namespace TestKit
{
    public static partial class Ui
    {
        /// <summary>
        /// Makes one of the program's Mono file dialogs answerable by AnswerFile: Mono builds the dialog's
        /// form when the dialog is created, with the file-type box before the file-name box and the
        /// confirm button labelled "Open"/"Save" without a mnemonic. This puts the file-name box first and
        /// labels the button "&amp;Open"/"&amp;Save", which is what AnswerDialogs looks for.
        /// </summary>
        public static void PrepareFileDialog(FileDialog dialog)
        {
            BindingFlags eFlags = BindingFlags.Instance | BindingFlags.NonPublic;
            Form form = (Form)typeof(CommonDialog).GetField("form", eFlags).GetValue(dialog);
            form.Controls.SetChildIndex((Control)typeof(FileDialog).GetField("fileNameComboBox", eFlags).GetValue(dialog), 0);
            Button button = (Button)typeof(FileDialog).GetField("openSaveButton", eFlags).GetValue(dialog);
            if (!button.Text.StartsWith("&"))
                button.Text = "&" + button.Text;
        }
    }
}

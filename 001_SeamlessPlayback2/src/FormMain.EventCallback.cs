/*
 * Declares a delegate type for an event callback taking four integer arguments.
 */
namespace SeamlessPlayback2 {
    public partial class FormMain : System.Windows.Forms.Form {
        private delegate void m_objPlayout_OnEvent_Callback(int _lEventCode, int _lParam1, int _lParam2, int _lExtParam);
    }
}

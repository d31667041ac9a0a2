/*
 * Sets up the main form when it loads. It joins extra event handlers, creates the playout and
 * starts it drawing to the preview panel, then builds the preview object, the helper forms and the
 * optional plug-ins around that one playout. Next it fills the selection lists and applies the
 * current checkbox states. The timers start last. If the playout cannot be created, a message is
 * shown and nothing after that step runs.
 */
using System;
using System.Windows.Forms;
using MGPLAYOUTLib;
using MGDECKLINKLib;
using MLGRABBERLib;
using MLCHARGENLib;

namespace SeamlessPlayback2
{
    public partial class FormMain : System.Windows.Forms.Form
    {
        /// <summary>
        /// Creates the playout (its video on the preview panel) and the objects around it, joins the
        /// handlers the designer does not join, and fills the lists.
        /// </summary>
        private void FormMain_Load(object sender, System.EventArgs e)
        {
            this.DragDrop += new DragEventHandler(this.FormMain_DragDrop);
            this.DragEnter += new DragEventHandler(this.FormMain_DragEnter);
            this.comboOutput.SelectedIndexChanged += new EventHandler(this.comboOutput_SelectedIndexChanged);
            this.textBoxIn.KeyDown += new KeyEventHandler(this.textBoxIn_KeyDown);
            this.textBoxOut.KeyDown += new KeyEventHandler(this.textBoxOut_KeyDown);

            // The playout must exist before every later step. A failure here returns early, so the
            // preview, helper forms, plug-ins, lists and timers are never set up.
            try
            {
                m_objPlayout = new CoMGPlayoutClass();
                m_objPlayout.OnEvent += new IMGPlayoutEvents_OnEventEventHandler(this.m_objPlayout_OnEvent);
                m_objPlayout.OnPlaylistTag += new IMGPlayoutEvents_OnPlaylistTagEventHandler(this.m_objPlayout_OnPlaylistTag);
                m_objPlayout.OnCreateObject += new IMGPlayoutEvents_OnCreateObjectEventHandler(this.m_objPlayout_OnCreateObject);
                m_objPlayout.OnDestroyObject += new IMGPlayoutEvents_OnDestroyObjectEventHandler(this.m_objPlayout_OnDestroyObject);
                // Init comes after the event handlers are joined and before any output window or
                // background is set.
                m_objPlayout.Init(new Object(), "Playout C#");
                m_objPlayout.SetOutputWindow(0, panelPreview.Handle.ToInt32(), panelPreview.Handle.ToInt32());
                m_objPlayout.SetBackground("bars");
                // Start(0) begins playout before any file is added, so the background set above is
                // what the panel shows first.
                m_objPlayout.Start(0);
            }
            catch (Exception ex)
            {
                MessageBox.Show(this, "Error initialize MG Playout module:\n" + ex.ToString(), "MG Playout Demo");
                return;
            }

            m_objPreview = new MGCORELib.CoMGPreviewClass();
            // The preview object is given the same panel handle as the playout, so both draw into
            // panelPreview.
            m_objPreview.SetOutputWindow(0, panelPreview.Handle.ToInt32(), panelPreview.Handle.ToInt32());

            m_formTrimmer = new FormTrimmer();
            m_formTrimmer.m_pMGPlayout = m_objPlayout;
            // Both helper forms hold the same playout instance, and FormBA also gets the file
            // list.
            m_formBA = new FormBA(m_objPlayout, listFiles);

            // The character generator is optional. Any failure is swallowed, and buttonCG is
            // enabled only when both creation and PluginsAdd succeed.
            try
            {
                m_objMLCharGen = new CoMLCharGenClass();
                m_objPlayout.PluginsAdd(m_objMLCharGen, 0);
                buttonCG.Enabled = true;
            }
            catch (Exception) { }
            m_formCG = new FormCG();
            // FormCG still gets the field even when the try above failed, so it may hold null.
            m_formCG.m_pMLCharGen = m_objMLCharGen;

            try
            {
                m_objMLGrabber = new CoMLGrabberClass();
                // The sample handler is joined before the grabber is added as a plug-in.
                m_objMLGrabber.OnSampleData += new IMLGrabberEvents_OnSampleDataEventHandler(this.m_objMLGrabber_OnSampleData);
                m_objPlayout.PluginsAdd(m_objMLGrabber, 0);
            }
            catch (Exception) { }

            comboBoxKeyType.Items.Add("No Key");
            comboBoxKeyType.Items.Add("Internal");
            comboBoxKeyType.Items.Add("External");
            comboBoxKeyType.SelectedIndex = 0;

            comboBoxPreviewType.Items.Add("Internal");
            comboBoxPreviewType.Items.Add("MG Preview");
            comboBoxPreviewType.Items.Add("MG Preview (Master)");
            comboBoxPreviewType.SelectedIndex = 0;

            foreach (eMGDeckLinkVidInput eInput in Enum.GetValues(typeof(eMGDeckLinkVidInput)))
                comboKeyInputDL.Items.Add(eInput);
            comboKeyInputDL.SelectedIndex = 0;
            comboKeyInputBF.Items.Add("Key Input 1");
            comboKeyInputBF.Items.Add("Key Input 2");
            comboKeyInputBF.SelectedIndex = 0;

            comboBoxTag.Items.Add("<break>");
            comboBoxTag.Items.Add("<cg:logo>");
            comboBoxTag.Items.Add("<stop>");

            // These Tags start as boxed int 0 rather than null.
            labelPosCur.Tag = 0;
            labelPosAll.Tag = 0;
            trackCurrent.Tag = 0;

            // Calling these handlers directly applies the checkboxes' initial states, which raise
            // no change event at load.
            checkLoop_CheckedChanged(checkLoop, EventArgs.Empty);
            checkBoxDoubleBuffering_CheckedChanged(checkBoxDoubleBuffering, EventArgs.Empty);

            FillResolution();
            FillBack_and_MGSink();
            // This clears the output list, unchecks output and enables the output panel only if
            // devices are found.
            Fill_and_CheckCapture();
            UpdateDemoMode();
            UpdateAudio();

            // The timers are enabled last, so their ticks only see a fully built form.
            timerVU.Enabled = true;
            timerStat.Enabled = true;
        }
    }
}

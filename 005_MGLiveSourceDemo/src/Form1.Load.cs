/*
 * Builds the demo's media objects when the form loads, in three guarded steps: first the live
 * source with its preview and the capture objects, then the video and audio sample grabbers, then
 * the character generator. Only a failure in the first step ends the load. The later steps swallow
 * their errors, and the load goes on to FillDevices.
 */
using System;
using System.Windows.Forms;
using MGLIVESOURCELib;
using MLCAPTUREASFLib;
using AVICAPTURELib;
using DVCAPTURELib;
using MGCAPTURELib;
using MLGRABBERLib;
using MLCHARGENLib;

namespace MGLiveSourceDemo
{
	public partial class Form1
	{
		private void Form1_Load(object sender, System.EventArgs e)
		{
			try
			{
				// Live source, rendered into panelPreview
				m_objMGLiveSource = new CoMGLiveSourceClass();
				m_objMGLiveSource.EnableVideo(0, 1);
				// Reading panelPreview.Handle creates the panel's window if it does not exist yet,
				// so the preview always gets a real window to draw into.
				m_objMGLiveSource.SetOutputWindow(0, panelPreview.Handle.ToInt32(), 0);

				// Network sink and the file capture objects
				m_objWMVSink = new CoMLCaptureASFClass();
				m_objASFCapture = new CoMLCaptureASFClass();
				m_objAVICapture = new CoAVICaptureClass();
				m_objDVCapture = new CoDVFileCaptureClass();
				m_objMGCapture = new CoMGCaptureClass();
			}
			catch(Exception Exc)
			{
				MessageBox.Show("Error create MGLiveSource objects:\n"+Exc.ToString(), "MGLiveSource Broadcasting Demo");
				// Returning here skips every later step, including creating m_formFormat and the
				// FillDevices call.
				return;
			}

			// Video and audio grabbers in the source graph; their events come on this thread
			try
			{
				m_objVidGrabber = new CoMLGrabberClass();
				m_objVidGrabber.OnSampleData += new IMLGrabberEvents_OnSampleDataEventHandler(m_objVidGrabber_OnSampleData);
				m_objMGLiveSource.AddFilter(eMGFilterType.eMGFT_Video, m_objVidGrabber, "Video Grabber");
				// The two grabbers share one try, so if the video grabber fails the audio grabber
				// is never created.
				m_objAudGrabber = new CoMLGrabberClass();
				m_objAudGrabber.OnSampleData += new IMLGrabberEvents_OnSampleDataEventHandler(m_objAudGrabber_OnSampleData);
				m_objMGLiveSource.AddFilter(eMGFilterType.eMGFT_Audio, m_objAudGrabber, "Audio Grabber");
			}
			catch(Exception)
			{
			}

			m_formFormat = new FormFormat();

			// Character generator as a video effect, and its config panel
			try
			{
				m_objMLCharGen = new CoMLCharGenClass();
				m_objMGLiveSource.AddFilter(eMGFilterType.eMGFT_Video, m_objMLCharGen, "Character Generator");
				m_formCG = new FormCG();
				m_formCG.m_pMLCharGen = m_objMLCharGen;
				// The CG button is enabled only after the filter, the form and its m_pMLCharGen
				// link all exist. A failure before this line leaves the button as it was.
				buttonCG.Enabled = true;
				UpdateDemoMode();
				UpdateCheckState();
			}
			catch(Exception)
			{
			}

			FillDevices();
		}
	}
}

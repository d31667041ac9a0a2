/*
 * Shows a media source object (m_pMGSrcObject) in panelPreview through the preview object
 * m_objMGPreview, with controls for output devices, aspect, audio, full screen, deinterlace and
 * cropping. FillDeviceList fills the device combos, and InitPreview uses their selections to
 * configure, initialise and start the preview, then enables timerStat. timerStat then polls
 * buffering and quality figures into the two status labels. Device changes close the preview and
 * rebuild it only once timerStat is enabled. Preview events can arrive off the UI thread and are
 * marshalled back before any control is touched.
 */
using System;
using System.Windows.Forms;

using mgCore = MGCORELib;
using mgPlayout = MGPLAYOUTLib;
using mgDeck = MGDECKLINKLib;
using mgGrab = MLGRABBERLib;
using mgCapture = MLCAPTUREASFLib;
using mgWebCam = DVCAPTURELib;


namespace SeamlessPlayback2
{
	public partial class FormPreview : Form 
	{
		mgCore.CoMGPreviewClass m_objMGPreview;
		public mgPlayout.IMGObject m_pMGSrcObject;

        /// <summary>
        /// Filled by InitPreview from the initial properties; DBL2String reads its frame rate,
        /// which is still 0 before initialisation.
        /// </summary>
        mgCore.MG_VID_PROPS m_vidProps;
        mgCore.MG_AUD_PROPS m_audProps;

		public FormPreview()
		{
			InitializeComponent();
		}
		private int Bool2Int(bool _bValue)
		{
			return _bValue ? 1 : 0;
		}
        /// <summary>
        /// Formats seconds as HH:MM:SS:FF, where FF is a frame count at the source rate, or 25 fps
        /// when no rate is known; e.g. 3725.52 at 25 fps gives 3725 whole seconds and 0.52/0.04 =
        /// 13 frames, so "01:02:05:13".
        /// </summary>
        private string DBL2String(double dblValue)
        {
            if (dblValue < 0.0) { return "-1"; }

            Int64 nTot = (Int64)dblValue;
            double dblFrm = 0.04; // 25 fps
            if (m_vidProps.dblRate > 0.0) { dblFrm = 1.0 / (double)m_vidProps.dblRate;  }
            // At 25 fps, 10.99 gives 0.99/0.04 = 24.75, which rounds to 25 frames; the check below
            // turns this into 11 seconds and 0 frames.
            Int64 nF = (Int64)Math.Round((dblValue - (double)nTot)/ dblFrm);
            // A fraction that rounds up to a whole second carries into the seconds.
            if (nF >= Math.Round(1.0 / dblFrm)) { nTot++; nF = 0; }
            Int64 nH = nTot / 3600;
            Int64 nM = (nTot % 3600) / 60;
            Int64 nS = nTot % 60;
            return nH.ToString("00") + ":" + nM.ToString("00") + ":" + nS.ToString("00") + ":" + nF.ToString("00");
        }
		/// <summary>
		/// Each list gets its own try, so a failed query leaves that list partly filled or empty
		/// without stopping the other.
		/// </summary>
		private void FillDeviceList()
		{
			comboVidDevice.Items.Clear();
			int nCount = 0;	

			try
			{
				//try get number of active devices and fill desination drop down menu
				m_objMGPreview.GetAvailableDeviceCount(out nCount, mgCore.eMGDeviceType.MG_DTYPE_VIDEO_OUT);	
				for (int x = 0; x < nCount; x++)
				{
					string strDeviceName;
					m_objMGPreview.GetDeviceName(x, out strDeviceName, mgCore.eMGDeviceType.MG_DTYPE_VIDEO_OUT);
					comboVidDevice.Items.Add(strDeviceName);
				}
			}
			catch(Exception)
			{
			}
			// Selecting the first entry raises comboVidDevice_SelectedIndexChanged; before the
			// first InitPreview, timerStat is off, so that handler only closes the preview.
			if (comboVidDevice.Items.Count > 0) { comboVidDevice.SelectedIndex = 0; }
			//***********************************************************************
			comboAudDevice.Items.Clear();
			nCount = 0;	

			try
			{
				//try get number of active devices and fill desination drop down menu
				m_objMGPreview.GetAvailableDeviceCount(out nCount, mgCore.eMGDeviceType.MG_DTYPE_AUDIO);	
				for(int x = 0; x < nCount; x++)
				{
					string strDeviceName;
					m_objMGPreview.GetDeviceName(x, out strDeviceName, mgCore.eMGDeviceType.MG_DTYPE_AUDIO);
					comboAudDevice.Items.Add(strDeviceName);
				}
			}
			catch(Exception)
			{
			}
			if (comboAudDevice.Items.Count > 0) { comboAudDevice.SelectedIndex = 0; }
		}

		private delegate void m_objMGPreview_OnEvent_Callback( Int32 _lEventCode, Int32 _lParam1, Int32 _lParam2, Int32 _lExtParam);
		/// <summary>
		/// Called by the preview object with an event code and three parameters; only the timecode
		/// event is handled.
		/// </summary>
		private void m_objMGPreview_OnEvent( Int32 _lEventCode, Int32 _lParam1, Int32 _lParam2, Int32 _lExtParam)
		{
			if (IsDisposed) { return; }		// dialog has closed, IGNORE ALL changes

			// When called off the UI thread, the arguments are boxed and the method re-enters
			// itself synchronously through Invoke, so the code below always runs on the UI thread.
			if(InvokeRequired)
			{
				m_objMGPreview_OnEvent_Callback d = new m_objMGPreview_OnEvent_Callback( m_objMGPreview_OnEvent );
                object[] o = new object[4];
                o[0] = _lEventCode;
                o[1] = _lParam1;
                o[2] = _lParam2;
                o[3] = _lExtParam;
				Invoke( d, o );
				return;
			}
            if (_lEventCode == (int)mgCore.MGPREV_EVENT.MGPREV_EVENT_TIMECODE)
            {
                double dblSecOrg = 0.0;
                int nFrmOrg = 0;
                // Reads the original time of index 0 and shows it in HH:MM:SS:FF form.
                m_objMGPreview.GetVideoOriginalTimes(0, out dblSecOrg, out nFrmOrg);
                labelPosOrg.Text = "Original Pos: " + DBL2String(dblSecOrg);
            }

		}

		/// <summary>
		/// Both device combos must have a selection; a null SelectedItem throws inside the try and
		/// ends in the error message box. Setup runs only when the object reports MG_STATE_NONE,
		/// but the timer is enabled either way.
		/// </summary>
		private void InitPreview()
		{
			try
			{
				mgCore.MGO_INFO info;
				m_objMGPreview.GetInfo(out info);
				if(info.eState == mgCore.eMGState.MG_STATE_NONE)
				{
					//*** Select my video output device and enable video "channel"
					m_objMGPreview.EnableVideo(0, 1);
					m_objMGPreview.EnableAudio(0, 1);

					//*** Set my window as what I want to have video and/or audio
					m_objMGPreview.SetOutputWindow(0, (Int32)this.panelPreview.Handle, (Int32)this.panelPreview.Handle);

					//*** set device for output video and audio
					m_objMGPreview.SetDevice(comboVidDevice.SelectedItem.ToString(), mgCore.eMGDeviceType.MG_DTYPE_VIDEO_OUT);
					m_objMGPreview.SetDevice(comboAudDevice.SelectedItem.ToString(), mgCore.eMGDeviceType.MG_DTYPE_AUDIO);


					//*** Init MGPreview with object pointer
					m_objMGPreview.Init(m_pMGSrcObject, "MG Preview");

					mgCore.MG_VID_PROPS vidProps;
					mgCore.MG_AUD_PROPS audProps;
					mgCore.MG_VID_PROPS optProps;
					// Only the video and audio properties are kept; optProps is dropped.
					m_objMGPreview.GetInitialProps(out vidProps, out audProps, out optProps);

					// save props
					m_vidProps = vidProps;
					m_audProps = audProps;

					//*** Let's try to render video to our channel and audio to the output device
					m_objMGPreview.Start(Bool2Int(checkBoxMaster.Checked));
					// Applies the current aspect, audio and volume settings to the freshly started
					// preview.
					UpdateProps();
				}
				timerStat.Enabled = true;
			}
			catch (Exception exc)
			{
				MessageBox.Show("Error init or connect MG Preview object:\n\n" + exc.ToString(), "MGPreview Demo");
			}
		}
		private void UpdateProps()
		{
			try
			{
				//-keep aspect
				m_objMGPreview.KeepAspect(0, Bool2Int(checkKeepAspect.Checked));
				//-audio
				m_objMGPreview.EnableAudio(0, Bool2Int(checkBoxAudio.Checked));
				// The 0–100 track bar maps to a volume of 0.5–1.0 for indexes 0 and 1; e.g. 40
				// gives 0.4 and a volume of 0.7.
				double dblValue = (double)trackBarAudio.Value / (double)trackBarAudio.Maximum;
				m_objMGPreview.SetAudioVolume(0, 0, 0.5 + 0.5 * dblValue); // keep 50% balance
				m_objMGPreview.SetAudioVolume(0, 1, 0.5 + 0.5 * dblValue);
			}
			catch (Exception)
			{
			}
		}

		/// <summary>
		/// Restarts the preview with the new Start flag taken from the checkbox; devices, output
		/// window and UpdateProps are not reapplied here.
		/// </summary>
		private void checkBoxMaster_CheckedChanged(object sender, EventArgs e)
		{
			try
			{
				m_objMGPreview.Close();
				m_objMGPreview.Init(m_pMGSrcObject, "MG Preview");
				m_objMGPreview.Start(Bool2Int(checkBoxMaster.Checked));
			}
			catch (Exception)
			{
			}
		}
		private void checkKeepAspect_CheckedChanged(object sender, EventArgs e)
		{
			UpdateProps();
		}
		private void buttonFullScreen_Click(object sender, EventArgs e)
		{
			try
			{
				m_objMGPreview.FullScreen(0, 1);
			}
			catch (Exception)
			{
			}
		}
		private void checkBoxAudio_CheckedChanged(object sender, EventArgs e)
		{
			UpdateProps();
		}

		private void trackBarAudio_Scroll(object sender, EventArgs e)
		{
			try
			{
				double dblValue = (double)trackBarAudio.Value / (double)trackBarAudio.Maximum;
				m_objMGPreview.SetAudioVolume(0, 0, 0.5 + 0.5 * dblValue); // keep 50% balance
				m_objMGPreview.SetAudioVolume(0, 1, 0.5 + 0.5 * dblValue);
				// The label shows the slider position, not the volume sent: 40 shows "40%"
				// although 0.7 was set.
				labelAudioVolume.Text = (dblValue * 100.0).ToString("N0") + "%";
			}
			catch (Exception)
			{
			}
		}
		/// <summary>
		/// Any click on the panel while in full screen leaves full screen mode.
		/// </summary>
		private void panelPreview_MouseDown(object sender, MouseEventArgs e)
		{
			try
			{
				int nFull;
				m_objMGPreview.IsFullScreen(0, out nFull);
				if (nFull != 0) 
				{
					m_objMGPreview.FullScreen(0, 0);
				}
			}
			catch (Exception)
			{
			}
		}
		/// <summary>
		/// Device changes during start-up only close the preview; once timerStat runs, the preview
		/// is rebuilt with the new pair of devices.
		/// </summary>
		private void comboVidDevice_SelectedIndexChanged(object sender, EventArgs e)
		{
			try
			{
				m_objMGPreview.Close();
				if (timerStat.Enabled) { InitPreview(); }
			}
			catch (Exception)
			{
			}
		}

		private void comboAudDevice_SelectedIndexChanged(object sender, EventArgs e)
		{
			try
			{
				m_objMGPreview.Close();
				if (timerStat.Enabled)  {  InitPreview(); }
			}
			catch (Exception)
			{
			}
		}

		private void timerStat_Tick(object sender, EventArgs e)
		{
			// Created up front so that, if the buffering query fails, the buffer counts in both
			// labels show zeros instead of stopping the update.
			mgCore.MG_MLSOURCE_BUFFERS mlSource = new mgCore.MG_MLSOURCE_BUFFERS();
			try
			{
				mgCore.MG_MLMUX_BUFFERS mlMux;
				m_objMGPreview.GetBufferingInfo(out mlMux, out mlSource);
			}
			catch (Exception) { }

			// Video and audio statistics each have their own try, so one failing query leaves the
			// other label updating.
			try
			{
				mgCore.MG_VID_QUALITY vidQuality;
				m_objMGPreview.GetVideoQuality(out vidQuality);
				// Buffer figures are shown as buffered/buffers/used from the source buffering
				// info.
				labelVidQ.Text = "  Rate: " + vidQuality.dblAvgFrameRate.ToString("00.00") + "   Frames: " + vidQuality.dblFramesDrawn.ToString("00000") + "   Jitter: " + vidQuality.dblJitter.ToString("00.00") + "   AS Off: " + vidQuality.dblAvgSyncOffset.ToString("00.00") + "   DS Off: " + vidQuality.dblDevSyncOffset.ToString("00.00") + "   Dropped: " + vidQuality.dblFramesDroppedInRenderer.ToString("00") + "   Buffers: " + mlSource.nVideoBuffered + "/" + mlSource.nVideoBuffers + "/" + mlSource.nVideoBuffersUsed;
			}
			catch (Exception) { }

			try
			{
				mgCore.MG_AUD_QUALITY audQuality;
				m_objMGPreview.GetAudioQuality(out audQuality);
				labelAudQ.Text = "  Buffer: " + audQuality.nBufferDuration + " msec   Break Count: " + audQuality.nBreakCount + "   Disc: " + audQuality.nDiscontinuities + "   Silence: " + audQuality.nSilenceDup + " msec   Mode: " + audQuality.nMode + "   Fullness: " + audQuality.nBufferFullness + "%   Buffers: " + mlSource.nAudioBuffered + "/" + mlSource.nAudioBuffers + "/" + mlSource.nAudioBuffersUsed;
			}
			catch (Exception) { }
		}

		private void FormPreview_FormClosed(object sender, FormClosedEventArgs e)
		{
			try
			{
				m_objMGPreview.Close();
			}
			catch (Exception) {  }
		}

		private void FormPreview_Resize(object sender, EventArgs e)
		{
			try
			{
				// Keeps fixed margins around the panel; e.g. a 900×800 form gives an 875×643
				// panel. The handle is then passed again so output follows the new size.
				panelPreview.Width = this.Width - 25;
				panelPreview.Height = this.Height - 157;
				m_objMGPreview.SetOutputWindow(0, (Int32)this.panelPreview.Handle, (Int32)this.panelPreview.Handle);
			}
			catch (Exception) { }
		}

        private void comboBoxDI_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                // The combo items are cast straight to the deinterlace enum, so they must hold
                // values of that type.
                m_objMGPreview.SetPreviewDeinterlace(0, (mgCore.eMGPreviewDeinterlace)comboBoxDI.SelectedItem);
            }
            catch (Exception) { }
        }

        /// <summary>
        /// When unchecked, a default rectangle with all fields zero is sent instead of the L/T/R/B
        /// values.
        /// </summary>
        private void checkBoxCrop_CheckedChanged(object sender, EventArgs e)
        {
            try
            {
                mgCore.tagRECT region = new mgCore.tagRECT();
                if (checkBoxCrop.Checked)
                {
                    region.left = (int)numericL.Value;
                    region.top = (int)numericT.Value;
                    region.right = (int)numericR.Value;
                    region.bottom = (int)numericB.Value;
                }
                m_objMGPreview.SetVideoCropping(ref region, 0);
            }
            catch (Exception) { }
       }

        /// <summary>
        /// Shared by all four crop fields (L, T, R, B), each ranging −1000 to 1000 in steps of 2;
        /// any change resends the whole rectangle, or the zeroed one when cropping is off.
        /// </summary>
        private void numericL_ValueChanged(object sender, EventArgs e)
        {
            try
            {
                mgCore.tagRECT region = new mgCore.tagRECT();
                if (checkBoxCrop.Checked)
                {
                    region.left = (int)numericL.Value;
                    region.top = (int)numericT.Value;
                    region.right = (int)numericR.Value;
                    region.bottom = (int)numericB.Value;
                }
                m_objMGPreview.SetVideoCropping(ref region, 0);
            }
            catch (Exception) { }
        }
	}
}

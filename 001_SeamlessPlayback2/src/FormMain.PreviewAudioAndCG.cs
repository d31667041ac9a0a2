/*
 * Drives the playout engine's output devices, local preview, audio controls, position sliders and
 * character-generator overlays from the main form's controls. Most handlers branch on
 * comboBoxPreviewType. Index 0 talks to m_objPlayout directly, and any other index talks to the
 * separate m_objPreview object that UpdatePreview attaches to the playout, so setters and readers
 * must follow the same split. Position and audio queries on m_objPlayout are preceded by
 * SetTargetFile, which picks the file (or -1) that the following calls apply to; the seeking and
 * position code does this inside lock(m_csSeeking). Trackbar seeks take effect when the mouse is
 * released, and the CG handlers pass composition names and parameter strings to m_objMLCharGen.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace SeamlessPlayback2
{
	public partial class FormMain : System.Windows.Forms.Form
	{
        /// <summary>
        /// Restarts external output on the device picked in comboOutput. Only m_nType 2
        /// (m_objDVCapture) and 4 (m_objDLCapture) are handled; any other type does nothing. Each
        /// branch closes its object first so it can be set up again on the new device, then selects
        /// the device, attaches it to m_objPlayout, starts it and restarts the playout preview. Any
        /// failure, including a null selection that makes output.m_nType throw, lands in the outer
        /// catch, which shows a message and unchecks checkOutput.
        /// </summary>
        private void UpdateOutputDevice()
        {
            try
            {
                CDeviceInfo output=  (CDeviceInfo)comboOutput.SelectedItem;
                if( output.m_nType == 2 )
                {
                    // Close has its own try so an exception from closing does not stop the
                    // re-initialisation below.
                    try {m_objDVCapture.Close();} catch( Exception ) {};
                    m_objDVCapture.SelectDevice(output.ToString() ); 
		            m_objDVCapture.Init( m_objPlayout, "MG DV Sink");
                    m_objDVCapture.Start(1);

                    m_objPlayout.RestartPreview();
                }
                else
                    if( output.m_nType == 4 )
                    {
                        try {m_objDLCapture.Close();} catch( Exception ) {};
                        // SetDevice and SetLine pick the card and its output line from the
                        // CDeviceInfo fields before Init binds the sink to the playout.
                        m_objDLCapture.SetDevice(output.m_sDevice ,MGDECKLINKLib.eMGDeviceType.MG_SM_DECKLINK);
                        m_objDLCapture.SetLine(output.m_nOutput ,MGDECKLINKLib.eMGDeviceType.MG_SM_DECKLINK);
		                m_objDLCapture.Init(m_objPlayout, "MG DeckLink Sink");
                        m_objDLCapture.Start(1);
                        m_objPlayout.RestartPreview();

                        // Keying is set after the sink has started and has its own try. A failure
                        // here only resets comboBoxKeyType to index 0, rather than stopping output
                        // through the outer catch.
                        try
                        {
                            if(comboBoxKeyType.SelectedIndex==0 )
                                  m_objDLCapture.AlphaBlendModeOff();
                            else
                            {
                                // Key type index 1 writes 0, and index 2 or higher writes 1; index
                                // 0 turned blending off above. The key source is the enum value
                                // stored as comboKeyInputDL's item, and the alpha level is fixed
                                // at 255.
                                m_objDLCapture.AlphaBlendModeOn = (comboBoxKeyType.SelectedIndex==1 ? 0: 1);
                                m_objDLCapture.VideoInput = (MGDECKLINKLib.eMGDeckLinkVidInput)comboKeyInputDL.SelectedItem;
                                m_objDLCapture.AlphaLevel = 255;
                            }

                        }
                        catch( Exception)
                        {
                            comboBoxKeyType.SelectedIndex = 0;
                        }

                    }

            }
            catch( Exception )
            {
                MessageBox.Show(this,"Error start output to external device.", "MediaLooks MG Playout Demo");
                checkOutput.Checked = false;
            }            

        }

        /// <summary>
        /// Shows the key-input list for type-4 devices and disables both key-input lists for other
        /// types. It then re-applies output right away only if checkOutput is ticked, so browsing
        /// devices with output off changes nothing on the engine.
        /// </summary>
        private void comboOutput_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            CDeviceInfo output=  (CDeviceInfo)comboOutput.SelectedItem;
            if(output.m_nType == 4 )
            {
                comboKeyInputDL.Visible   = true;
                comboKeyInputDL.Enabled   = true;
                comboKeyInputBF.Visible   = false;
            }
            else
            {
                comboKeyInputDL.Enabled   = false;
                comboKeyInputBF.Enabled   = false;
            }            
            
            if( checkOutput.Checked )
                UpdateOutputDevice();
        }

        /// <summary>
        /// Stops every capture object that exists and skips null ones. Each Stop has its own try so
        /// that one failing object does not prevent the others from stopping.
        /// </summary>
        private void StopCapture()
        {
            if( m_objDLCapture != null )
            {
                try { m_objDLCapture.Stop(); } catch( Exception ) {};
            }
            if( m_objDVCapture != null )
            {
                try { m_objDVCapture.Stop(); } catch( Exception ) {};
            }
            if( m_objASFCapture != null) 
            {
                try { m_objASFCapture.Stop(); } catch( Exception ) {};
            }
            if( m_objFMECapture != null )
            {
                try { m_objFMECapture.Stop(); } catch( Exception ) {};
            }
            if( m_objAVICapture != null) 
            {
                try { m_objAVICapture.Stop(); } catch( Exception ) {};
            }
        }
        /// <summary>
        /// StopCapture runs first so each object is stopped before Close. The output UI is then
        /// reset: checkOutput is unticked, the device list is emptied and the combo is disabled, so
        /// no output can be chosen until the list is refilled.
        /// </summary>
        private void CloseCapture()
        {
            StopCapture();
            if( m_objDLCapture != null )
            {
                try { m_objDLCapture.Close(); } catch( Exception ) {};
            }
            if( m_objDVCapture != null )
            {
                try { m_objDVCapture.Close(); } catch( Exception ) {};
            }
            if( m_objASFCapture != null) 
            {
                try { m_objASFCapture.Close(); } catch( Exception ) {};
            }
            if( m_objFMECapture != null )
            {
                try { m_objFMECapture.Close(); } catch( Exception ) {};
            }
            if( m_objAVICapture != null) 
            {
                try { m_objAVICapture.Close(); } catch( Exception ) {};
            }

			checkOutput.Checked = false;
            comboOutput.Items.Clear();
            comboOutput.Enabled = false;
        }

        /// <summary>
        /// Rebuilds the preview path for the chosen preview type, closing m_objPreview every time
        /// so a type switch does not leave it running alongside the playout's own renderer. Type 0
        /// renders inside m_objPlayout with the current checkbox states. Other types turn off the
        /// playout's own video and audio, attach m_objPreview as "MG Preview", copy the same three
        /// checkbox states onto it and start it with 1 for type 2 and 0 otherwise. Failures are
        /// ignored.
        /// </summary>
        private void UpdatePreview()
        {
            try
            {
            m_objPreview.Close();

            int type = comboBoxPreviewType.SelectedIndex;
            if( type == 0 )
            {
                m_objPlayout.EnableVideo(0, checkPreview.Checked ? 1 : 0);
                m_objPlayout.EnableAudio(0, Bool2Int(checkBoxAudio.Checked) );
                m_objPlayout.KeepAspect(0, Bool2Int(checkKeepAspect.Checked) );
            }
            else
            {
                m_objPlayout.EnableVideo(0, 0);
                m_objPlayout.EnableAudio(0, 0 );
                m_objPreview.Init(m_objPlayout, "MG Preview");
                m_objPreview.EnableVideo(0,Bool2Int(checkPreview.Checked) );
                m_objPreview.EnableAudio(0,Bool2Int(checkBoxAudio.Checked) );
                m_objPreview.KeepAspect(0,Bool2Int(checkKeepAspect.Checked) );
                m_objPreview.Start(type == 2 ? 1 : 0);
            }
            }
            catch(Exception)
            {}

        }

        /// <summary>
        /// Sends the change to whichever object currently renders the preview, using the same index
        /// test as UpdatePreview; the next two handlers do the same.
        /// </summary>
        private void checkPreview_CheckedChanged(object sender, System.EventArgs e)
        {
            try
            {
                if(comboBoxPreviewType.SelectedIndex == 0 )
                    m_objPlayout.EnableVideo(0, Bool2Int(checkPreview.Checked) );
                else
                    m_objPreview.EnableVideo(0, Bool2Int(checkPreview.Checked) );
            }
            catch( Exception )
            {}
        }

        /// <summary>
        /// Always requests full screen (second argument 1); panelPreview_MouseDown is what leaves
        /// it.
        /// </summary>
        private void buttonFullScreen_Click(object sender, System.EventArgs e)
        {
            try
            {
                if(comboBoxPreviewType.SelectedIndex == 0 )
                    m_objPlayout.FullScreen( 0, 1);
                else
                    m_objPreview.FullScreen( 0, 1);
            }
            catch( Exception )
            {}
        }

        private void checkKeepAspect_CheckedChanged(object sender, System.EventArgs e)
        {
            try
            {
                if(comboBoxPreviewType.SelectedIndex ==0 )
                    m_objPlayout.KeepAspect( 0, Bool2Int(checkKeepAspect.Checked) );
                else
                    m_objPreview.KeepAspect( 0, Bool2Int(checkKeepAspect.Checked) );
            }
            catch( Exception )
            {}
        }

        /// <summary>
        /// A click on the preview panel only ever leaves full screen. It queries the state and
        /// calls FullScreen with 0 when that state is non-zero; when the preview is windowed
        /// nothing happens.
        /// </summary>
        private void panelPreview_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
        {
            try
            {
                if(comboBoxPreviewType.SelectedIndex ==0 )
                {
                    int fullscreen = 0;
                    m_objPlayout.IsFullScreen(0, out fullscreen);

                    if( fullscreen !=0 )
                        m_objPlayout.FullScreen(0, fullscreen !=0 ? 0 : 1);
                }
                else
                {
                    int fullscreen = 0;
                    m_objPreview.IsFullScreen(0, out fullscreen);

                    if( fullscreen !=0 )
                        m_objPreview.FullScreen(0, fullscreen !=0 ? 0 : 1);
                }

            }
            catch( Exception )
            {
            }
        }

        /// <summary>
        /// Refreshes the two statistics labels from the active renderer. The playout and preview
        /// objects return structures from different type libraries (MGPLAYOUTLib and MGCORELib)
        /// with the same field names, so the formatting is written twice. Format "00.00" pads to
        /// two integer digits and two decimals (25 gives "25.00"), and "00000" pads the frame count
        /// (1234 gives "01234"). On failure the previous text stays.
        /// </summary>
        private void timerStat_Tick(object sender, System.EventArgs e)
        {
            try
            {
                MGPLAYOUTLib.MG_VID_QUALITY vidQ = new MGPLAYOUTLib.MG_VID_QUALITY();
                MGPLAYOUTLib.MG_AUD_QUALITY audQ = new MGPLAYOUTLib.MG_AUD_QUALITY();
                MGCORELib.MG_VID_QUALITY vidQPreview;
                MGCORELib.MG_AUD_QUALITY audQPreview;

                if(comboBoxPreviewType.SelectedIndex ==0 )
                {
                    // The playout fills caller-created structs by ref, while the preview returns
                    // them through out, which is why the declarations above differ.
                    m_objPlayout.GetVideoQuality(ref vidQ);
                    m_objPlayout.GetAudioQuality(ref audQ);

                    labelVidQ.Text = "  Rate: "+vidQ.dblAvgFrameRate.ToString("00.00") + 
                        "   Frames: "+ vidQ.dblFramesDrawn.ToString("00000") + 
                        "   Jitter: " + vidQ.dblJitter.ToString("00.00") + 
                        "   AS Off: " + vidQ.dblAvgSyncOffset.ToString("00.00") + 
                        "   DS Off: " + vidQ.dblDevSyncOffset.ToString("00.00") + 
                        "   Dropped: " + vidQ.dblFramesDroppedInRenderer.ToString("00");

                    labelAudQ.Text = "  Buffer: "+audQ.nBufferDuration+" msec   Break Count: "+audQ.nBreakCount +
                        "   Disc: "+ audQ.nDiscontinuities + 
                        "   Silence: " + audQ.nSilenceDup + " msec" + 
                        "   Mode: " + audQ.nMode + 
                        "   Fullness: " + audQ.nBufferFullness+ "%";
				}
                else
                {
                    m_objPreview.GetVideoQuality(out vidQPreview);
                    m_objPreview.GetAudioQuality(out audQPreview);

                    labelVidQ.Text = "  Rate: "+vidQPreview.dblAvgFrameRate.ToString("00.00") + 
                        "   Frames: "+ vidQPreview.dblFramesDrawn.ToString("00000") + 
                        "   Jitter: " + vidQPreview.dblJitter.ToString("00.00") + 
                        "   AS Off: " + vidQPreview.dblAvgSyncOffset.ToString("00.00") + 
                        "   DS Off: " + vidQPreview.dblDevSyncOffset.ToString("00.00") + 
                        "   Dropped: " + vidQPreview.dblFramesDroppedInRenderer.ToString("00");

                    labelAudQ.Text = "  Buffer: "+audQPreview.nBufferDuration+" msec   Break Count: "+audQPreview.nBreakCount +
                        "   Disc: "+ audQPreview.nDiscontinuities + 
                        "   Silence: " + audQPreview.nSilenceDup + " msec" + 
                        "   Mode: " + audQPreview.nMode + 
                        "   Fullness: " + audQPreview.nBufferFullness+ "%";
				}
            }
            catch( Exception )
            {}
        }

        /// <summary>
        /// Opens an extra preview window, handing it m_objPlayout through m_pMGSrcObject before
        /// Show. Each click creates another window.
        /// </summary>
        private void buttonSecondPreview_Click(object sender, System.EventArgs e)
        {
            try 
            {
                FormPreview dlg = new FormPreview();
                dlg.m_pMGSrcObject = m_objPlayout;
                dlg.Show();
            }
            catch( Exception )
            {}
        }

        /// <summary>
        /// Any change of preview type goes straight to UpdatePreview, which closes and rebuilds the
        /// preview object.
        /// </summary>
        private void comboBoxPreviewType_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            UpdatePreview();
        }

        /// <summary>
        /// Reads the audio state back from the active renderer into the controls. Left and right
        /// volumes (channels 0 and 1) are averaged and scaled to the trackbar range. For example,
        /// left 0.5 and right 0.7 give level 0.6, so with Maximum 100 the bar goes to 60 and the
        /// label shows "60%".
        /// </summary>
        private void UpdateAudio()
        {
            double left = 0, right = 0;

            try
            {
                int enabled = 0;
                if(comboBoxPreviewType.SelectedIndex ==0 )
                {
                    m_objPlayout.IsAudioEnabled(0, ref enabled);
                    m_objPlayout.GetAudioVolume(0, 0, ref left);
                    m_objPlayout.GetAudioVolume(0, 1, ref right);
                }
                else
                {
                    m_objPreview.IsAudioEnabled(0, ref enabled);
                    m_objPreview.GetAudioVolume(0, 0, ref left);
                    m_objPreview.GetAudioVolume(0, 1, ref right);
                }

                checkBoxAudio.Checked = (enabled != 0);
               
                double level = (left+right)/2.0;
                trackBarAudio.Value = (int)(level*trackBarAudio.Maximum);
                labelAudioVolume.Text = (level*100).ToString("N0") + "%";
            }
            catch( Exception )
            {
            }
        }

        /// <summary>
        /// Enables or disables audio on whichever object renders the preview.
        /// </summary>
        private void checkBoxAudio_CheckedChanged(object sender, System.EventArgs e)
        {
            try
            {
                if(comboBoxPreviewType.SelectedIndex ==0 )
                    m_objPlayout.EnableAudio( 0, Bool2Int(checkBoxAudio.Checked) );
                else
                    m_objPreview.EnableAudio( 0, Bool2Int(checkBoxAudio.Checked) );
            }
            catch( Exception )
            {
            }
        }

        /// <summary>
        /// Turns the trackbar position into a level from 0 to 1 and sets both channels to it, so
        /// different left and right volumes read in UpdateAudio are replaced by one shared level.
        /// Value 30 of Maximum 100 gives 0.3 and the label "30%". The cast to double comes before
        /// the division so that integer division does not truncate the level to 0.
        /// </summary>
        private void trackBarAudio_Scroll(object sender, System.EventArgs e)
        {
            try
            {
                double level = (double)trackBarAudio.Value/trackBarAudio.Maximum;
                if(comboBoxPreviewType.SelectedIndex ==0 )
                {
                    m_objPlayout.SetAudioVolume(0, 0, level);
                    m_objPlayout.SetAudioVolume(0, 1, level);
                }
                else
                {
                    m_objPreview.SetAudioVolume(0, 0, level);
                    m_objPreview.SetAudioVolume(0, 1, level);
                }
                labelAudioVolume.Text = (level*100).ToString("N0") +"%";
            }
            catch( Exception )
            {
            }
        }

        /// <summary>
        /// Runs the scroll handler again when mouse capture changes, so the final position is
        /// applied once more.
        /// </summary>
        private void trackBarAudio_MouseCaptureChanged(object sender, System.EventArgs e)
        {
            trackBarAudio_Scroll(sender, e);
        }

        /// <summary>
        /// Moves the thumb straight to the click point instead of paging. An 8-pixel margin on each
        /// side is taken off before scaling: a click at X 108 on a 216-pixel control with Maximum
        /// 100 gives (108-8)*100/(216-16) = 50. The result is clamped to 0..Maximum because clicks
        /// on the margins fall outside the track.
        /// </summary>
        private void trackBarAudio_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
        {
            Rectangle rect = trackBarAudio.ClientRectangle;
            int value = (e.X-8)* trackBarAudio.Maximum/(rect.Width-16);
            value = value >0 ? value : 0;
            value = value < trackBarAudio.Maximum ? value : trackBarAudio.Maximum;

            trackBarAudio.Value =value;
        }

        /// <summary>
        /// SetTargetFile(-1) comes first so the gain call is not aimed at a single file left
        /// targeted by another handler. This handler uses channel 0 and the right-hand one uses
        /// channel 1, both with 0 as the third argument.
        /// </summary>
        private void trackBarLeft_Scroll(object sender, System.EventArgs e)
        {
            try
            {
                m_objPlayout.SetTargetFile(-1);
                m_objPlayout.SetAudioGain(0, trackBarLeft.Value, 0);
            }
            catch( Exception )
            {
            }
            
        }

        private void trackBarRight_Scroll(object sender, System.EventArgs e)
        {
            try
            {
                m_objPlayout.SetTargetFile(-1);
                m_objPlayout.SetAudioGain(1, trackBarRight.Value, 0);
            }
            catch( Exception )
            {
            }	
        }
        
        /// <summary>
        /// Converts per-channel levels into meter bar widths. Levels below -60 are raised to -60,
        /// then -60..0 maps linearly onto 0..200 pixels. For example, -30 gives (30)*200/60 = 100,
        /// -70 is clamped and gives 0, and 0 gives 200.
        /// </summary>
        private void timerVU_Tick(object sender, System.EventArgs e)
        {
            try
            {
                double left = 0;
                double right = 0;
                m_objPlayout.SetTargetFile(-1);
                m_objPlayout.GetAudioLevel(0, ref left);
                m_objPlayout.GetAudioLevel(1, ref right);
                left =  left > -60 ? left : -60;
                right = right > -60 ? right : -60;

                labelLevelLeft.Width = (int)((left+60)*200/60);
                labelLevelRight.Width = (int)((right+60)*200/60);
            }
            catch( Exception )
            {
            }                        
        }

        /// <summary>
        /// Makes file nFile the current one for display. Its index is stored in trackCurrent.Tag,
        /// which trackCurrent_Scroll reads back. The file's name and in/out points are then read
        /// and the label is built. The list item whose Tag equals nFile is highlighted with image 0
        /// on dim grey, and all others are reset to black on white.
        /// </summary>
        private void UpdateCurrentFile(int nFile)
        {
            try {
            trackCurrent.Tag = nFile;

            string filename; 
            m_objPlayout.GetFileName( nFile, out filename);
            
            double in_pt = 0;
            double out_pt = 0;
            double dur_pt = 0;
            int nInOutType = 0;
            // GetInOut takes no file argument, so the file must be targeted first.
            m_objPlayout.SetTargetFile( nFile );
            m_objPlayout.GetInOut(ref in_pt, ref out_pt, ref dur_pt, ref nInOutType);
            
            // Only the name part of the path is shown; if FileInfo rejects the string, the full
            // string from GetFileName stays.
            try
            {
                System.IO.FileInfo fi = new System.IO.FileInfo( filename );
                filename = fi.Name;
            }
            catch(Exception)
            {}

            // An out point below the in point is replaced by the duration in parentheses, and one
            // equal to the in point by "N.A."; for example, in 0 and out 0 show "N.A." after the
            // in point.
            string sOutPoint = DBL2String(out_pt);
            if( out_pt < in_pt )
            {
                sOutPoint = "(" + DBL2String(dur_pt) + ")";
            }
            else if(out_pt == in_pt )
            {
                sOutPoint = "N.A.";
            }
            labelFile.Text = filename + " [" + DBL2String(in_pt ) + "-" + sOutPoint + "]";
            
            // Each listFiles item carries its file index in Tag as a boxed int, which the unboxing
            // cast relies on.
            for(int i=0; i< listFiles.Items.Count; i++)
            {
                if( (int)listFiles.Items[i].Tag != nFile )
                {
                    listFiles.Items[i].ImageIndex = -1;
                    listFiles.Items[i].BackColor = Color.White;
                    listFiles.Items[i].ForeColor = Color.Black;
                }
                else
                {
                    listFiles.Items[i].ImageIndex = 0;
                    listFiles.Items[i].BackColor = Color.DimGray;
                    listFiles.Items[i].ForeColor = Color.White;
                }
            }

            }
            catch( Exception )
            {
            }
        }

        /// <summary>
        /// Sets trackAll and labelPosAll from the duration and position read with target -1.
        /// Targeting and both reads happen under m_csSeeking so that a seek taking the same lock
        /// cannot retarget the playout between them. A zero duration leaves the bar at 0.
        /// </summary>
        private void UpdateAllFiles()
        {
            try 
            {
                long durationAll=0, positionAll=0;

                lock(m_csSeeking)
                {
                m_objPlayout.SetTargetFile(-1);
                durationAll=0;
                m_objPlayout.GetDuration(out durationAll);

                positionAll = 0;
                m_objPlayout.GetCurrentPosition(out positionAll);
    
                trackAll.Value =(int)(durationAll > 0 ? positionAll*trackCurrent.Maximum/durationAll : 0); 
                labelPosAll.Text = RT2String(positionAll) + " / " + RT2String(durationAll);
                }

            }
            catch( Exception )
            {
            }
        }

        /// <summary>
        /// Passes the loop checkbox state to SetPlayingMode with mode MG_PM_AVAILABLE_SOURCES.
        /// </summary>
        private void checkLoop_CheckedChanged(object sender, System.EventArgs e)
        {
            try
            {
                m_objPlayout.SetPlayingMode(MGPLAYOUTLib.eMGPlayingMode.MG_PM_AVAILABLE_SOURCES, Bool2Int(checkLoop.Checked));
            }
            catch( Exception )
            {
            }
        }

        /// <summary>
        /// Refreshes both position bars and labels. Each bar is left alone while the user holds it
        /// (its Capture is set), so the refresh does not fight a drag. The block read with target
        /// -1 also tracks conversion progress when m_bFileConvert is set. The current-file block
        /// targets the file that GetPlayedFile reports.
        /// </summary>
        private void UpdatePos()
        {
            try 
            {
                int nPlayedFile=0;
                m_objPlayout.GetPlayedFile(out nPlayedFile);

                // trackCurrent.Tag holds the file index set by UpdateCurrentFile (0 from the form's
                // Load until then).
                int nCurrentFile = (int)trackCurrent.Tag;

                if( !trackAll.Capture )
                {
                    lock( m_csSeeking )
                    {
                        m_objPlayout.SetTargetFile(-1);
                    
                        long duration=0;
                        m_objPlayout.GetDuration(out duration);

                        long positionAll = 0;
                        m_objPlayout.GetCurrentPosition(out positionAll);

                        // A zero duration leaves the bar at 0. Otherwise position 300 of duration
                        // 1200 on a Maximum of 1000 gives 250.
                        trackAll.Value = (int)(duration > 0 ? positionAll*trackAll.Maximum/duration : 0); 

                        // labelPosAll.Tag selects the display: 0 shows elapsed / total, and any
                        // other value shows the remainder.
                        if( (int)labelPosAll.Tag == 0 )
                            labelPosAll.Text =  RT2String(positionAll) + " / " + RT2String(duration);
                        else
                            labelPosAll.Text =  "Rest: " + RT2String(duration-positionAll);

                        // During conversion the label shows the share of the total reached as a
                        // percentage. Once the ASF capture object reports MG_ST_COMPLETED,
                        // buttonConvert_Click is invoked with placeholder arguments.
                        if( m_bFileConvert )
                        {
                            labelFileConvert.Text = "CONVERSION: "+ (positionAll*100/duration).ToString() + "%";

                            MLCAPTUREASFLib.MGO_INFO info = new MLCAPTUREASFLib.MGO_INFO();
                            m_objASFCapture.GetInfo( ref info );

                            if( info.eState == MLCAPTUREASFLib.eMGState.MG_ST_COMPLETED)
                            {
                                buttonConvert_Click(new object(), new EventArgs() );
                            }
                        }


                    }
                }

                // The current-file bar is also frozen while trackAll is held.
                if( !trackCurrent.Capture && !trackAll.Capture) 
                {
                    lock( m_csSeeking )
                    {
                        m_objPlayout.SetTargetFile( nPlayedFile );

                        long position=0;
                        m_objPlayout.GetCurrentPosition(out position);
                        double inpt=0, outpt=0, durationpt=0;
                        // The long position is divided by ten million so it can be compared with
                        // the double in/out points and duration from GetInOut.
                        double positionpt=position/10000000.0;
                        int nInOutType = 0;
                        m_objPlayout.GetInOut(ref inpt, ref outpt, ref durationpt, ref nInOutType );
                            
                        // A missing out point is filled with the duration, and an out point past
                        // the duration widens the duration. For example, out 0 with duration 30
                        // gives out 30, and out 40 with duration 30 gives duration 40. The bar is
                        // then scaled against that duration, and "Rest" counts down to the out
                        // point.
                        if(outpt <=0 )
                            outpt = durationpt;
                        else if( outpt > durationpt )
                            durationpt = outpt;

                        trackCurrent.Value = (int)(durationpt > 0 ? positionpt*trackCurrent.Maximum/durationpt : 0); 

                        if( (int)labelPosCur.Tag == 0 )
                            labelPosCur.Text =  DBL2String(positionpt) + " / " + DBL2String(durationpt);
                        else
                            labelPosCur.Text =  "Rest: " + DBL2String(outpt-positionpt);
                    }
                }



            }
            catch( Exception )
            {
            }
        }

        private void timerPos_Tick(object sender, System.EventArgs e)
        {
        }

        /// <summary>
        /// Seeks within the file held in trackCurrent.Tag. While the thumb is held (Capture set),
        /// only the label follows it; the seek runs when trackCurrent_MouseCaptureChanged calls
        /// this handler again after release. No seeking is done while m_bFileConvert is set.
        /// </summary>
        private void trackCurrent_Scroll(object sender, System.EventArgs e)
        {
            try 
            {
                if( m_bFileConvert )
                    return;

                lock( m_csSeeking )
                {
                    m_objPlayout.SetTargetFile((int)trackCurrent.Tag);
                
                    long duration=0;
                    m_objPlayout.GetDuration(out duration);

                    // The thumb value scales linearly against the file duration: value 500 of
                    // Maximum 1000 with duration 8000 gives 4000. The int value is promoted to
                    // long before the multiply.
                    long  position = trackCurrent.Value*duration/trackCurrent.Maximum;
                
                    labelPosCur.Text = RT2String(position) + " / " + RT2String(duration);

                    if( !trackCurrent.Capture )
                    {
                        double inpt=0, outpt=0, durationpt=0;
                        int nInOutType = 0;
                        m_objPlayout.GetInOut(ref inpt, ref outpt, ref durationpt, ref nInOutType );
                        
                        // DS_ONESEC converts the double in/out points to the long position units.
                        // The position is capped at the out point only when that point is
                        // non-zero, and then raised to the in point, so the in point wins if the
                        // two conflict.
                        long inptnr = (long)Math.Round(inpt*DS_ONESEC);
                        long outptnr = (long)Math.Round(outpt*DS_ONESEC);
                    
                        if( outptnr > 0 )
                            position = position > outptnr ? outptnr : position;

                        position = position < inptnr ? inptnr : position;

                        long duration2 = 0;
                        // duration2 is only a ref argument initialised to 0; the new position goes
                        // in with flag 1.
                        m_objPlayout.SetPositions(ref position,1 , ref duration2, 0 );
                    }
                }
            }
            catch( Exception )
            {
            }
        }
        /// <summary>
        /// Capture is cleared when the mouse is released, so calling the scroll handler again
        /// performs the deferred seek.
        /// </summary>
        private void trackCurrent_MouseCaptureChanged(object sender, System.EventArgs e)
        {
            trackCurrent_Scroll(sender, e);        
        }

        /// <summary>
        /// Seeks using the duration read with target -1. As in trackCurrent_Scroll, the thumb value
        /// is scaled and applied only when the thumb is not held, but here no in/out clamping is
        /// done.
        /// </summary>
        private void trackAll_Scroll(object sender, System.EventArgs e)
        {
            try 
            {
                if( m_bFileConvert )
                    return;

                lock( m_csSeeking )
                {
                m_objPlayout.SetTargetFile(-1);
                
                long duration;
                m_objPlayout.GetDuration(out duration);

                long  position;
                position = trackAll.Value*duration/trackAll.Maximum;
                
                labelPosAll.Text = RT2String(position) + " / " + RT2String(duration);
                
                if( !trackAll.Capture )
                {
                    long duration2 = 0;
                    m_objPlayout.SetPositions(ref position,1 , ref duration2, 0 );
                }
                }
            }
            catch( Exception )
            {
            }
        }

        private void trackAll_MouseCaptureChanged(object sender, System.EventArgs e)
        {
            trackAll_Scroll(sender, e);        
        }

        /// <summary>
        /// Uses the same click-to-position mapping as trackBarAudio_MouseDown but with 12-pixel
        /// margins. For example, X 112 on a 224-pixel control with Maximum 1000 gives 100*1000/200
        /// = 500.
        /// </summary>
        private void trackCurrent_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
        {
			Rectangle rect = trackCurrent.ClientRectangle;
            int value = (e.X-12)* trackCurrent.Maximum/(rect.Width-24);
            value = value >0 ? value : 0;
            value = value < trackCurrent.Maximum ? value : trackCurrent.Maximum;

            trackCurrent.Value =value;
        }

        /// <summary>
        /// Setting Value in code does not raise Scroll, so this click alone does not seek; the seek
        /// follows through trackAll_MouseCaptureChanged.
        /// </summary>
        private void trackAll_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
        {
			Rectangle rect = trackAll.ClientRectangle;
            int value = (e.X-12)* trackAll.Maximum/(rect.Width-24);
            value = value >0 ? value : 0;
            value = value < trackAll.Maximum  ? value : trackAll.Maximum;

            trackAll.Value =value;
        }

        /// <summary>
        /// Does nothing without a character generator. Otherwise it toggles the form between a
        /// width ending just after panelPreview and a width that shows panelTemplate, swapping the
        /// button's arrows to match. The button is then moved to sit 10 pixels inside the new right
        /// edge.
        /// </summary>
        private void buttonCG_Click(object sender, System.EventArgs e)
        {
            if( m_objMLCharGen == null )
                return;
            if( this.Width > panelTemplate.Location.X+panelTemplate.Width )
            {
                this.Width = panelPreview.Location.X+panelPreview.Width+10;
                string sText = buttonCG.Text;
                sText = sText.Replace("<<", ">>");
                buttonCG.Text = sText;
            }
            else
            {
                this.Width = panelTemplate.Location.X+panelTemplate.Width+10;
                string sText = buttonCG.Text;
                sText = sText.Replace(">>", "<<");
                buttonCG.Text = sText;
            }

            Point pt = buttonCG.Location;
            pt.X = this.Width-10-buttonCG.Width;
            buttonCG.Location = pt;
        }

        /// <summary>
        /// Lists the .ml-cgc files in _sPath whose names do not contain "Demo", then appends a
        /// "&lt;Browse&gt;" entry that buttonCGLoad_Click recognises as the last item. The folder
        /// is kept in m_sDemoPath for building full paths later. A folder that does not exist makes
        /// GetFiles throw to the caller.
        /// </summary>
        private void FillFileLists( string _sPath)
        {
            comboBoxCGDemoFile.Items.Clear();

            System.IO.DirectoryInfo dir = new System.IO.DirectoryInfo(_sPath);
            System.IO.FileInfo[] list = dir.GetFiles("*.ml-cgc");
            foreach(System.IO.FileInfo file in list )
            {
                // IndexOf with a string argument compares case-sensitively, so a name containing
                // "demo" in lower case is still listed.
                if( file.Name.IndexOf("Demo")< 0 )
                {
                    comboBoxCGDemoFile.Items.Add(file.Name);
                }
            }
            comboBoxCGDemoFile.Items.Add("<Browse>");

            if( comboBoxCGDemoFile.Items.Count > 0 )
            {
                comboBoxCGDemoFile.SelectedIndex = 0;
                m_sDemoPath = _sPath;
            }

        }

        /// <summary>
        /// Loads the demo settings from the current user's DemoMode and DemoPath registry values.
        /// Registry.GetValue returns null when the key is missing, so the ?? operators fall back to
        /// 0 and "". The template panel is enabled only when demo mode is off and the file list has
        /// entries; the config and property-page buttons are enabled only when demo mode is off.
        /// </summary>
        private void UpdateDemoMode()
        {
            int mode = (int)(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\\Software\\MediaLooks\\MLCharGen", "DemoMode", 0 ) ?? 0);
            checkBoxCGDemo.Checked = (mode>0) ? true : false;

            string path = (string)(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\\Software\\MediaLooks\\MLCharGen", "DemoPath", "" ) ?? "");
            if( path != "")
                FillFileLists( path );



            if( !checkBoxCGDemo.Checked && comboBoxCGDemoFile.Items.Count > 0)
                panelTemplate.Enabled = true;
            else
                panelTemplate.Enabled = false;

            buttonCGConfig.Enabled = !checkBoxCGDemo.Checked;
            buttonCGShowPP.Enabled = !checkBoxCGDemo.Checked;
        }

        /// <summary>
        /// Re-sends each overlay checkbox's current state to the generator. Those handlers read
        /// neither sender nor e, so null is passed for both.
        /// </summary>
        private void UpdateCheckState( )
        {
            checkBoxCGLogo_CheckedChanged(null, null);
            checkBoxCGTitle_CheckedChanged(null, null);
            checkBoxCGStocks_CheckedChanged(null, null);
            checkBoxCGNews_CheckedChanged(null, null);
        }

        /// <summary>
        /// Enables only the overlay controls whose composition names appear among the loaded
        /// compositions. Everything is disabled first, so a control stays off when its name is
        /// absent, or when a call throws before its name is reached. Names must match exactly.
        /// </summary>
        private void UpdateCompositions()
        {
            try
            {
                checkBoxCGLogo.Enabled = false;
                checkBoxCGTitle.Enabled = false;
                checkBoxCGStocks.Enabled = false;
                checkBoxCGNews.Enabled = false;
                buttonCGShowBanner.Enabled = false;

                int nComps;
                m_objMLCharGen.CompositionsGetCount(out nComps);
                for(int i=0; i< nComps; i++)
                {
                    string sName;
                    string sDescription;
                    m_objMLCharGen.CompositionsGetByIndex(i, out sName, out sDescription );    
                    if( sName == "logo")
                        checkBoxCGLogo.Enabled = true;
                    if( sName == "title")
                        checkBoxCGTitle.Enabled = true;
                    if( sName == "news")
                        checkBoxCGNews.Enabled = true;
                    if( sName == "stocks-n-weather")
                        checkBoxCGStocks.Enabled = true;
                    if( sName == "banner")
                        buttonCGShowBanner.Enabled = true;
                }
            }
            catch(System.Exception )
            {}
            

        }

        /// <summary>
        /// Opens the generator's property page, passing the form's window handle.
        /// </summary>
        private void buttonCGShowPP_Click(object sender, System.EventArgs e)
        {
            try
            {
                m_objMLCharGen.ShowPropertiesPage( (int)(this.Handle) );
            }
            catch(  System.Exception )
            {}
            
        }

        /// <summary>
        /// Acts only while the checkbox has focus, so a change made in code while another control
        /// is focused is not written back. It stores the new state in DemoMode, updates the same
        /// controls as UpdateDemoMode and asks for a restart.
        /// </summary>
        private void checkBoxCGDemo_CheckedChanged(object sender, System.EventArgs e)
        {
            if( checkBoxCGDemo.Focused )
            {
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\\Software\\MediaLooks\\MLCharGen", "DemoMode", Bool2Int(checkBoxCGDemo.Checked) );

                if( !checkBoxCGDemo.Checked && comboBoxCGDemoFile.Items.Count > 0 )
                    panelTemplate.Enabled = true;
                else
                    panelTemplate.Enabled = false;

                buttonCGConfig.Enabled = !checkBoxCGDemo.Checked;
                buttonCGShowPP.Enabled = !checkBoxCGDemo.Checked;
                
                MessageBox.Show("You need restart sample for changes to have effects", "MediaLooks Playout Demo");
            }

        }

        /// <summary>
        /// Loads a CG configuration file. Any entry but the last builds the path from m_sDemoPath
        /// and the file name. The last entry, "&lt;Browse&gt;", opens a file dialog, and cancelling
        /// it leaves the path empty so nothing is loaded. After loading, the overlay controls,
        /// overlay states and m_formCG's lists are refreshed in that order, and any failure is
        /// reported with the exception text.
        /// </summary>
        private void buttonCGLoad_Click(object sender, System.EventArgs e)
        {
            string path = "";
            if( comboBoxCGDemoFile.SelectedIndex != comboBoxCGDemoFile.Items.Count-1 )
            {
                path = m_sDemoPath + "\\" + comboBoxCGDemoFile.SelectedItem;
            }
            else
            {
                OpenFileDialog dlg = new OpenFileDialog();
                dlg.Filter = "MediaLooks CG Config File (*.ml-cgc)|*.ml-cgc;*.ml-cgs";
                if( dlg.ShowDialog(this) == DialogResult.OK )
				{
					path = dlg.FileName;
                }
            }
            if( path != "" )
            {
                try
                {
                    m_objMLCharGen.CompositionsLoadAll(path, 0);
                    UpdateCompositions();

                    UpdateCheckState( );
                    m_formCG.UpdateList();
                    m_formCG.UpdateCompositionsList();
                }
                catch( System.Exception e1 )
                {
                    MessageBox.Show("Error load configuration file:"+e1.ToString() , "MediaLooks CG Demo");
                }
            }
        }

        /// <summary>
        /// The enter time's sign carries the checkbox state: ticked with 2.5 passes 2.5, and
        /// unticked passes -2.5, while the last argument is the unsigned time. The title, stocks
        /// and news handlers follow the same pattern. If the call throws, the checkbox is disabled.
        /// </summary>
        private void checkBoxCGLogo_CheckedChanged(object sender, System.EventArgs e)
        {
            try
            {
                double dblTransition = (Double)numericEnterTime.Value;
                if( !checkBoxCGLogo.Checked )
                    dblTransition *= -1;
            
                m_objMLCharGen.CompositionsDisplay("logo","", dblTransition, 0, (Double)numericEnterTime.Value );
            }
            catch(System.Exception)
            {
                checkBoxCGLogo.Enabled = false;
            }

        }

        private void checkBoxCGTitle_CheckedChanged(object sender, System.EventArgs e)
        {
            try
            {
                // Same signed enter time as the logo handler; an empty title box sends an empty
                // parameter string.
                double dblTransition = (Double)numericEnterTime.Value;
                if( !checkBoxCGTitle.Checked )
                    dblTransition *= -1;
            
                string sParams = textBoxTitle.Text;
                if(sParams != "" )
				{
					// The title text is inserted between single quotes unescaped, so a quote
					// inside it changes the parameters.
					sParams = "title::text='" + sParams + "'";
                }

                m_objMLCharGen.CompositionsDisplay("title", sParams, dblTransition, 0, (Double)numericEnterTime.Value );

            }
            catch(System.Exception)
            {
                checkBoxCGTitle.Enabled = false;
            }
        }

        private void checkBoxCGStocks_CheckedChanged(object sender, System.EventArgs e)
        {
            try
            {
                double dblTransition = (Double)numericEnterTime.Value;
                if( !checkBoxCGStocks.Checked )
                    dblTransition *= -1;
            
                m_objMLCharGen.CompositionsDisplay("stocks-n-weather","", dblTransition, 0, (Double)numericEnterTime.Value );
            }
            catch(System.Exception)
            {
                checkBoxCGStocks.Enabled = false;
            }

        }

        private void checkBoxCGNews_CheckedChanged(object sender, System.EventArgs e)
        {
            try
            {
                double dblTransition = (Double)numericEnterTime.Value;
                if( !checkBoxCGNews.Checked )
                    dblTransition *= -1;
            
                m_objMLCharGen.CompositionsDisplay("news","", dblTransition, 0, (Double)numericEnterTime.Value );
            }
            catch(System.Exception)
            {
                checkBoxCGNews.Enabled = false;
            }

        }

        /// <summary>
        /// Builds the banner parameters from the two text boxes. Line feeds become &lt;br/&gt;,
        /// carriage returns are dropped and tabs become &lt;tab/&gt;, so "a\r\nb" becomes
        /// "a&lt;br/&gt;b". Unlike the checkbox overlays, it passes the enter time unsigned and
        /// numericShowTime as the fourth argument instead of 0.
        /// </summary>
        private void buttonCGShowBanner_Click(object sender, System.EventArgs e)
        {
            try
            {
                string content =  textBoxBannerContent.Text;
                content = content.Replace("\n", "<br/>");
                content = content.Replace("\r", "");
                content = content.Replace("\t", "<tab/>");

                string sParams = "banner-title::text='"+ textBoxBannerTitle.Text + "' banner-content::text='" + content +"'";
                m_objMLCharGen.CompositionsDisplay("banner", sParams, (Double)numericEnterTime.Value, (Double)numericShowTime.Value, (Double)numericEnterTime.Value );
            }
            catch(System.Exception)
            {}
        }

        /// <summary>
        /// Re-runs the title handler so the edited text is sent with the checkbox's current state.
        /// </summary>
        private void buttonCGChangeTitle_Click(object sender, System.EventArgs e)
        {
            checkBoxCGTitle_CheckedChanged(sender, e);
        }
	}
}

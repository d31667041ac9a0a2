/*
 * Builds and maintains the playlist view over the playout object m_objPlayout, and drives the
 * optional output, HTTP and RTMP sinks that feed from it. Each list row keeps its playout index in
 * Tag, and handlers use that index to address files. Most per-file reads and writes first call
 * SetTargetFile, so the target must be set before GetInOut, SetInOut or GetInitialProps.
 * timerList_Tick polls the playout and rebuilds rows through UpdateList or only refreshes the
 * state column. Output devices are listed by Fill_and_CheckCapture, and UpdateOutput reselects the
 * earlier device after a rebuild. Most COM calls sit in try blocks, and many of those blocks
 * ignore failures.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.IO;

using MGPLAYOUTLib;
using MLGRABBERLib;
using DVCAPTURELib;
using MGDECKLINKLib;
using MLCAPTUREASFLib;
using AVICAPTURELib;
using RTMPCAPTURELib;
using MGO_INFO = MGPLAYOUTLib.MGO_INFO;
using eMGState = MGPLAYOUTLib.eMGState;

namespace SeamlessPlayback2
{
    public partial class FormMain : System.Windows.Forms.Form //---------------------------------
	{
		#region VideoPlaylist private functions
		//---
        private void AddFile(String strFile, Int64 lStartSet, Int64 lStopSet) 
        {
			// Add new media file to the playlist
			this.Cursor = Cursors.WaitCursor;
			// nID receives the playout index of the new item and is used to target it for the
			// in-out call below.
			int nID = 0;
			try
			{
				// With separate audio and video on, the chosen audio path is appended after a '|'
				// to the video path, so one playlist entry carries both. Cancelling the dialog
				// adds the video file alone.
				if (checkBoxSepAV.Checked)
				{
					OpenFileDialog dlgFile = new OpenFileDialog();
					dlgFile.Multiselect = false;
					dlgFile.Title = "Select Audio file for '" + strFile + "' file.";
					dlgFile.Filter = 
						"Media Files (*.avi,*.asf,*.wmv.*.mov,*,swf,*.mpg,*.mpeg,*.ts,*.dv,*.bmp,*.jpg,*.tga)|*.swf;*.avi;*.asf;*.wmv;*.mov;*.mpg;*.mpeg;*.ts;*.dv;*.bmp;*.jpg;*.tga|" + 
						"Audio Files (*.mp3,*.wav,*.wma,*.aiff,*.aif)|*.mp3;*.wav;*.wma;*.aiff;*.aif|" +
						"Playlist Files (*.mlp)|*.mlp|" +
						"All Files|*.*";
					dlgFile.FilterIndex = 1 ;
					if (dlgFile.ShowDialog(this) == DialogResult.OK)
					{
						strFile = strFile + "|" + dlgFile.FileName;
					}
				}
				// Add file
				m_objPlayout.AddFile(strFile, out nID);
				// Check if the new item frame has in-out points
				if (lStartSet != -1 && lStopSet != -1)
				{
					// -1 in either bound means no trim. The bounds are divided by 10,000,000
					// before SetInOut, so 50,000,000 becomes 5.0.
					m_objPlayout.SetTargetFile(nID);
					m_objPlayout.SetInOut(lStartSet / 10000000.0, lStopSet / 10000000.0, 0);
				}
			}
			catch(Exception ex)
			{
				// The cursor is reset before the message box, because the return below skips the
				// reset at the end of the method.
				this.Cursor = Cursors.Default;
				MessageBox.Show(this, "It seems we cannot find a way to play back '" + strFile + "'.\n" +
					"Please check that the file is not corrupt and that all necessary codecs are available on your PC.\n" +
					"Otherwise please contact support.", "MediaLooks MG Playout Demo");
				return;
			}
			this.Cursor = Cursors.Default;
        }
		//---
        private void UpdateOutput() 
        {
			// Restart ouput stream
			bool bEnable = checkOutput.Checked;
			// An empty name is the marker for no earlier device, so nothing is reselected when the
			// combo was empty.
			CDeviceInfo oldDevice = new CDeviceInfo(0, "", 0, "");
			if (comboOutput.Items.Count > 0)
			{
				// The old selection is kept before CloseCapture and Fill_and_CheckCapture, because
				// the refill clears the combo and selects item 0.
				oldDevice = (CDeviceInfo)comboOutput.SelectedItem;
				CloseCapture();
			}
			SetOutputRes();
			Fill_and_CheckCapture();
			// The refill always leaves checkOutput unchecked. The old device is therefore looked
			// up by its text and output is turned back on only if it had been enabled before.
			if (oldDevice.m_strName != "")
			{
				int nIndex = comboOutput.FindStringExact(oldDevice.m_strName);
				if (nIndex >= 0)
				{
					this.comboOutput.SelectedIndex = nIndex;
					if (bEnable)
					{
						this.checkOutput.Checked = true;
						UpdateOutputDevice();
					}
				}
			}
        }
		//---
        private void comboRes_SelectedIndexChanged(object sender, System.EventArgs e) 
        {
			// Each change of resolution, key type or audio setting rebuilds the whole output
			// through UpdateOutput.
			UpdateOutput();
        }
		//---
        private void comboBoxKeyType_SelectedIndexChanged(object sender, System.EventArgs e) 
        {
			UpdateOutput();
        }
		//---
        private void comboBoxAud_SelectedIndexChanged(object sender, System.EventArgs e) 
        {
			UpdateOutput();
        }
		//---
        private void comboBoxKeyInput_SelectedIndexChanged(object sender, System.EventArgs e) 
        {
			try
			{
				// The key input is applied only when a key type beyond index 0 is chosen and the
				// selected output has type 4, the type Fill_and_CheckCapture gives to
				// m_objDLCapture lines.
				if (comboBoxKeyType.SelectedIndex > 0)
				{
					CDeviceInfo dInfo = (CDeviceInfo)this.comboOutput.SelectedItem;
					if (dInfo.m_nType == 4)
					{
						m_objDLCapture.VideoInput = (eMGDeckLinkVidInput)this.comboKeyInputDL.SelectedItem;
					}
				}
			}
			catch(Exception ex) {}
        }
		//---
        void UpdateListItem(ref ListViewItem lvItem, Int32 nIndex) 
        {
			String strFile = "", strState = "";
			double dblInPoint = 0.0, dblOutPoint = 0.0, dblStartTime = 0.0, dblDuration = 0.0;
			MGPLAYOUTLib.MG_VID_PROPS vidProps = new MGPLAYOUTLib.MG_VID_PROPS(), vidProps2 = new MGPLAYOUTLib.MG_VID_PROPS();
			MGPLAYOUTLib.MG_AUD_PROPS audProps = new MGPLAYOUTLib.MG_AUD_PROPS();
			
			try
			{
				// Get file parameters
				m_objPlayout.GetFileName(nIndex, out strFile);
				// The SetTargetFile() call is important in reading file properties - the file must exist for target
				lock(this.m_csSeeking)
				{
					// The lock keeps another holder of m_csSeeking from retargeting the playout
					// between SetTargetFile and the reads that depend on it.
					m_objPlayout.SetTargetFile(nIndex);
					Int32 nInOutType = 0;
					m_objPlayout.GetInOut(ref dblInPoint, ref dblOutPoint, ref dblDuration, ref nInOutType);
					m_objPlayout.GetFileStartTime(nIndex, ref dblStartTime);
					m_objPlayout.GetInitialProps(ref vidProps, ref audProps, ref vidProps2);
					m_objPlayout.GetFileProps(nIndex, "state", ref strState);
				}
			}
			catch(Exception ex) {}

			// Init video string
			string strVid = vidProps.nWidth.ToString() + "x" + vidProps.nHeight.ToString() + "@" + vidProps.dblRate.ToString("N2");
			if (vidProps.eInterlace == MGPLAYOUTLib.eMGInterlace.MGINT_INTERLACEP) strVid += "p";
			else if (vidProps.eInterlace == MGPLAYOUTLib.eMGInterlace.MGINT_INTERLACET) strVid += "i (PAL)";
			else if (vidProps.eInterlace == MGPLAYOUTLib.eMGInterlace.MGINT_INTERLACEB) strVid += "i (NTSC)";
			if (vidProps.nAspectX != 0 && vidProps.nAspectY != 0)
				strVid += " " + vidProps.nAspectX.ToString() + ":" + vidProps.nAspectY.ToString();
			// Init audio string
			string strAud = (audProps.nSamplesPerSec / 1000.0).ToString("N2") + " KHz " + 
				audProps.nChannels + " Ch " + audProps.nBitsPerSample + " Bit";
			// 48000 Hz, 2 channels and 16 bits give "48.00 KHz 2 Ch 16 Bit". A channel count of
			// zero or less replaces the whole string.
			if (audProps.nChannels <= 0) strAud = "No Audio";

			// Update file
			try
			{
				// Only the file name part is shown when strFile parses as a path. Otherwise, for
				// example with a combined "video|audio" entry or a sink name, the raw string is
				// shown.
				System.IO.FileInfo fInfo = new FileInfo(strFile);
				lvItem.Text = fInfo.Name;
			}
			catch(Exception ex)
			{
				lvItem.Text = strFile;
			}

			// Tag holds the playout index that every other handler passes back to m_objPlayout.
			lvItem.Tag = nIndex;

			// Each sub-item is overwritten when it exists and appended otherwise, so the same
			// method fills new rows and refreshes old ones. The columns are in, out, start,
			// duration, format, path and state.
			if (lvItem.SubItems.Count > 1) lvItem.SubItems[1].Text = DBL2String(dblInPoint);
			else lvItem.SubItems.Add(DBL2String(dblInPoint));

			String strOut = DBL2String(dblOutPoint);
			// An out point before the in point shows the duration in parentheses instead. Equal
			// points show "N.A.".
			if (dblOutPoint < dblInPoint) strOut = "(" + DBL2String(dblDuration) + ")";
			else if (dblOutPoint == dblInPoint) strOut = "N.A.";
			if (lvItem.SubItems.Count > 2) lvItem.SubItems[2].Text = strOut;
			else lvItem.SubItems.Add(strOut);

			if (lvItem.SubItems.Count > 3) lvItem.SubItems[3].Text = DBL2String(dblStartTime);
			else lvItem.SubItems.Add(DBL2String(dblStartTime));
			if (lvItem.SubItems.Count > 4) lvItem.SubItems[4].Text = DBL2String(dblDuration);
			else lvItem.SubItems.Add(DBL2String(dblDuration));

			if (lvItem.SubItems.Count > 5) lvItem.SubItems[5].Text = strVid + ", " + strAud;
            else lvItem.SubItems.Add(strVid + ", " + strAud);
			if (lvItem.SubItems.Count > 6) lvItem.SubItems[6].Text = strFile;
            else lvItem.SubItems.Add(strFile);
			if (lvItem.SubItems.Count > 7) lvItem.SubItems[7].Text = strState;
            else lvItem.SubItems.Add(strState);
        }
		//---
        private void timerList_Tick(object sender, System.EventArgs e) 
        {
			try
			{
				// A count that differs from the view means files were added or removed, so a full
				// rebuild is needed. Otherwise only the state text is polled.
				Int32 nCountList = 0;
				this.m_objPlayout.GetFileCount(out nCountList);
				// Check if something has changed in the list
				if (nCountList != this.listFiles.Items.Count)
				{
					// Update list items
					UpdateList();
				}
				else
				{
					// Failures here are ignored, so the timer keeps ticking on later intervals.
					UpdateFileState();
				}
			}
			catch(Exception ex) {}
        }
		//---
        private void UpdateFileState() 
        {
			int i;
			Int32 nIndex = -1;
			string strFileState = "";
			for (i = 0; i < this.listFiles.Items.Count; i++)
			{
				// Get file parameters
				try
				{
					// SubItems[7] is the state column that UpdateListItem always creates. Text is
					// assigned only when it differs, which avoids redrawing unchanged rows.
					nIndex = (Int32)this.listFiles.Items[i].Tag;
					m_objPlayout.GetFileProps(nIndex, "state", ref strFileState);
					if (listFiles.Items[i].SubItems[7].Text != strFileState)
					{
						listFiles.Items[i].SubItems[7].Text = strFileState;
					}
				}
				catch(Exception ex) {}
			}
        }
		//---
        private void UpdateList() 
        {
			Int32 nCount = 0;
			// Refresh file list
			this.m_objPlayout.GetFileCount(out nCount);
			int i;
			for (i = 0; i < nCount; i++)
			{
				// Existing rows are reused in order and missing rows are appended, so row i always
				// shows playout index i after this loop.
				if (listFiles.Items.Count > i)
				{
					ListViewItem testItem = listFiles.Items[i];
					UpdateListItem(ref testItem, i);
				}
				else
				{
					ListViewItem newItem = listFiles.Items.Add("");
					UpdateListItem(ref newItem, i);
				}
				try
				{
					// Use GetVideoFrame() call to extract picture corresponding to current inpoint of the file
					m_objPlayout.SetTargetFile(i);
					string strFile = "";
					m_objPlayout.GetFileName(i, out strFile);
					// Previews are cached in imageListPreview by file name. A file that appears
					// twice shares one preview, and btSetInOut_Click removes the key to force a
					// new frame.
					if (!imageListPreview.Images.ContainsKey(strFile))
					{
						Int32 nBitmap = 0;
						double dIn = 0.0, dOut = 0.0;
						Int32 nInOutType = 0;
						m_objPlayout.GetInOut(ref dIn, ref dOut, ref dOut, ref nInOutType);
						// The frame is taken at the in point and comes back as a GDI bitmap handle
						// in nBitmap. Zero means no frame.
						m_objPlayout.GetVideoFrame(dIn, dIn, ref nBitmap);
						if (nBitmap != 0)
						{
							imageListPreview.Images.Add(strFile, Image.FromHbitmap((IntPtr)nBitmap));
							// Image.FromHbitmap creates its own bitmap from the handle, so the GDI
							// handle is released right after the copy.
							DeleteObject((IntPtr)nBitmap);
						}
					}
				}
				catch(Exception ex) {}
			}
			// Removed unnecessary items
			while(listFiles.Items.Count > nCount)
				listFiles.Items.RemoveAt(listFiles.Items.Count - 1);
			// rearrange columns
			listFiles.Columns[0].Width = -2;
			// A width of -2 makes the column size itself to the wider of its header and its
			// contents. Column 7, the state column, is not resized.
			listFiles.Columns[1].Width = -2;
			listFiles.Columns[2].Width = -2;
			listFiles.Columns[3].Width = -2;
			listFiles.Columns[4].Width = -2;
			listFiles.Columns[5].Width = -2;
			listFiles.Columns[6].Width = -2;
        }
		//---
        void btAdd_Click(object sender, System.EventArgs e) 
        {
			OpenFileDialog dlgFile = new OpenFileDialog() ;
			dlgFile.Multiselect = true;
			dlgFile.Filter = 
				"Media Files (*.avi,*.mxf,*.asf,*.wmv,*.mov,*.mp4,*.m4v,*.f4v,*.mpg,*.mpeg,*.mp2,*.m2v,*.m2t,*.mts,*.ml-tse,*.ml-live,*.ts,*.vob,*.mkv,*.dv,*.bmp,*.jpg,*.tga,*.png)|*.avi;*.mxf;*.asf;*.wmv;*.mov;*.mp4;*.m4v;*.f4v;*.mpg;*.mpeg;*.mp2;*.m2v;*.m2t;*.mts;*.m2ts;*.ts;*.vob;*.ml-tse;*.ml-live;*.mkv;*.dv;*.bmp;*.jpg;*.tga;*.png|" + 
				"Audio Files (*.mp3,*.wav,*.wma,*.aiff,*.aif)|*.mp3;*.wav;*.wma;*.aiff;*.aif|" +
				"Playlist Files (*.mlp)|*.mlp|" +
				"Live Sources (*.ml-live)|*.ml-live|" +
				"Filter Graph (*.grf)|*.grf|" +
				"All Files|*.*";
			if (dlgFile.ShowDialog(this) == DialogResult.OK)
			{
				for (int i = 0; i < dlgFile.FileNames.Length; i++)
				{
					// The in-out text is parsed once per file, so every selected file receives the
					// same trim.
					if (checkInOut.Checked)
					{
						Int64 lStart = this.String2RT(this.textBoxIn.Text);
						Int64 lStop = this.String2RT(this.textBoxOut.Text);

						AddFile(dlgFile.FileNames[i], lStart, lStop);
					}
					else AddFile(dlgFile.FileNames[i], -1, -1);
				}
			}
			// The list is refreshed even if the dialog was cancelled.
			UpdateList();
			UpdateAllFiles();
        }
		//---
        private void buttonAddSink_Click(object sender, System.EventArgs e) 
        {
			try
			{
				Int32 nID = 0;
				// The sink name from the combo is added as a playlist entry, just like a file
				// path.
				this.m_objPlayout.AddFile(comboBoxMGSink.Text, out nID);
				if (checkInOut.Checked)
				{
					Int64 lStart = this.String2RT(this.textBoxIn.Text);
					Int64 lStop = this.String2RT(this.textBoxOut.Text);
					this.m_objPlayout.SetTargetFile(nID);
					this.m_objPlayout.SetInOut(lStart / 10000000.0, lStop / 10000000.0, 0);
				}
				// A row is appended directly instead of calling UpdateList, and nID becomes its
				// Tag. This relies on the playout returning an index that matches the row's
				// position.
				ListViewItem newItem = listFiles.Items.Add("");
				UpdateListItem(ref newItem, nID);
				// Rearrange columns
				listFiles.Columns[0].Width = -2;
				listFiles.Columns[1].Width = -2;
				listFiles.Columns[2].Width = -2;
				listFiles.Columns[3].Width = -2;
				listFiles.Columns[4].Width = -2;
				listFiles.Columns[5].Width = -2;
				listFiles.Columns[6].Width = -2;
				// Update style-depending controls
				UpdateAllFiles();
			}
			catch(Exception ex) 
			{
				MessageBox.Show(this, "Error add '" + this.comboBoxMGSink.Text + 
					"' MG Sink:\n\n" + ex.ToString(), "MediaLooks MG Playout Demo");
			}
        }
		//---
        private void btResetAll_Click(object sender, System.EventArgs e) 
        {
			try
			{
				// The order matters: the playout is closed and the rows cleared, then the output
				// sinks are closed, then the playout is re-initialised before devices are probed
				// again against it.
				this.comboRes.Enabled = true;
				// Stop and close playout
				this.m_objPlayout.Close();
				// Clear list items and preview images
				this.listFiles.Items.Clear();
				UpdateAllFiles();
				// Close capture
				this.checkOutput.Checked = false;
				this.checkOutput.Enabled = false;
				this.comboOutput.Enabled = false;
				this.CloseCapture();
				// Reinit all
				try {this.m_objPlayout.Init(new Object(), "Playout C#");}
				catch(Exception ex) {MessageBox.Show(this, "Error initialize MediaLooks MG Playout module:\n" +
					ex.ToString(), "MediaLooks MG Playout Demo");}
				this.Fill_and_CheckCapture();
				// Bool2Int turns the preview checkbox into the integer flag that EnableVideo
				// expects.
				this.m_objPlayout.EnableVideo(0, Bool2Int(checkPreview.Checked));
			}
			catch(Exception ex) {}
        }
		//---
        private void btPlay_Click(object sender, System.EventArgs e) 
        {
			try
			{
				// SetTargetFile(-1) addresses the whole playlist, so position and duration cover
				// all files. At or past the end, playback restarts from file 0.
				m_objPlayout.SetTargetFile(-1);
				long lCur = 0;
				m_objPlayout.GetCurrentPosition(out lCur);
				long lDur = 0;
				m_objPlayout.GetDuration(out lDur);
				// Start(0) begins playback and Start(1) in btPause_Click resumes it. The played
				// file is then read back so UpdateCurrentFile marks the right row.
				if (lCur >= lDur) m_objPlayout.SetPlayedFile(0);
				// Finally start playback
				m_objPlayout.Start(0);
				int nIndex = 0;
				m_objPlayout.GetPlayedFile(out nIndex);
				UpdateCurrentFile(nIndex);
				btPause.Text = "Pause";
			}
			catch(Exception ex) 
			{
				MessageBox.Show(this, "Error start playing:\n" + ex.ToString(), 
					"MediaLooks MG Playout Demo");
				return;
			}
			// The position timer is enabled only when the start succeeded, because the catch block
			// returns first.
			this.timerPos.Enabled = true;
        }
		//---
        private void btPause_Click(object sender, System.EventArgs e)
        {
			try
			{
				MGO_INFO	playerInfo;
				m_objPlayout.GetInfo(out playerInfo);
				// Pause or restore playback
				if (playerInfo.eState == eMGState.MGST_PAUSED)
				{
					// The state is read from the playout on each click, not from the button text,
					// so the button works even after playback was paused elsewhere.
					m_objPlayout.Start(1);
					btPause.Text = "Pause";
				}
				else
				{
					m_objPlayout.Pause();
					btPause.Text = "Continue";
				}
			}
			catch(Exception ex) 
			{
				MessageBox.Show(this, "Error pause playing:\n" + ex.ToString(), 
					"MediaLooks MG Playout Demo");
			}
        }
		//---
        private void btStop_Click(object sender, System.EventArgs e) 
        {
			try
			{
				// Stop scrubbing
				if (this.m_theThread1 != null) this.m_theThread1.Interrupt();
				if (this.m_theThread2 != null) this.m_theThread2.Interrupt();
				// Stop playback
				m_objPlayout.Stop();
				btPause.Text = "Pause";
				// Close file level meter
				if (this.m_fileLevel != null) this.m_fileLevel.Close();
				this.m_fileLevel = null;
			}
			catch(Exception ex) 
			{
				MessageBox.Show(this, "Error stop playing:\n" + ex.ToString(), 
					"MediaLooks MG Playout Demo");
			}
        }
		//---
        private void btSetInOut_Click(object sender, System.EventArgs e) 
        {
			if (this.listFiles.SelectedItems.Count > 0)
			{
				// Parsing each box and writing it back formats what the user typed. The same round
				// trip runs when Return is pressed in either box.
				Int64 lTimeOut = this.String2RT(this.textBoxOut.Text);
				this.textBoxOut.Text = this.RT2String(lTimeOut);
				Int64 lTimeIn = this.String2RT(this.textBoxIn.Text);
				this.textBoxIn.Text = this.RT2String(lTimeIn);
				try
				{
					// Change in-out
					m_objPlayout.SetTargetFile((Int32)this.listFiles.SelectedItems[0].Tag);
					m_objPlayout.SetInOut(lTimeIn / 10000000.0, lTimeOut / 10000000.0, 0);
					// Remove preview image bitmap of the file
					string strFile = "";
					m_objPlayout.GetFileName((Int32)this.listFiles.SelectedItems[0].Tag, out strFile);
					// The cached preview is dropped so the next UpdateList takes a new frame at
					// the new in point.
					this.imageListPreview.Images.RemoveByKey(strFile);
					// Restore selected item
					int nIndex = this.listFiles.SelectedIndices[0];
					UpdateList();
					this.listFiles.Items[nIndex].Selected = true;
					this.listFiles_SelectedIndexChanged(sender, e);
				}
				catch(Exception ex) {}
			}
        }
		//---
        private void textBoxOut_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
        {
			if (e.KeyCode == System.Windows.Forms.Keys.Return)
			{
				Int64 lTime = this.String2RT(this.textBoxOut.Text);
				this.textBoxOut.Text = this.RT2String(lTime);
			}
        }
		//---
        private void textBoxIn_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
        {
			if (e.KeyCode == System.Windows.Forms.Keys.Return)
			{
				Int64 lTime = this.String2RT(this.textBoxIn.Text);
				this.textBoxIn.Text = this.RT2String(lTime);
			}
        }
		//---
        private void listFiles_SelectedIndexChanged(object sender, System.EventArgs e) 
        {
			if (this.listFiles.SelectedItems.Count > 0)
			{
				double dblInPoint = 0;
				double dblOutPoint = 0;
				double dblDuration = 0;
				Int32 nInOutType = 0;
				string strFile = "";
				try
				{
					m_objPlayout.SetTargetFile((Int32)this.listFiles.SelectedItems[0].Tag);
					m_objPlayout.GetInOut(ref dblInPoint, ref dblOutPoint, ref dblDuration, ref nInOutType);
					m_objPlayout.GetFileName((Int32)this.listFiles.SelectedItems[0].Tag, out strFile);
				}
				catch(Exception ex) {}
				this.btSetInOut.Enabled = true;
				// strFile stays empty if the playout calls failed, so no preview matches and the
				// old image stays.
				int nIndex = this.imageListPreview.Images.IndexOfKey(strFile);
				if (nIndex >= 0)
				{
					this.pictureBoxPreview.Image = imageListPreview.Images[nIndex];
					// A full collection with pending finalizers runs after each image swap.
					GC.Collect();
					GC.WaitForPendingFinalizers();
				}
				this.pictureBoxPreview.Visible = true;
				// SendToBack followed by BringToFront leaves the preview on top of its sibling
				// controls.
				this.pictureBoxPreview.SendToBack();
				this.pictureBoxPreview.BringToFront();
			}
			else
			{
				this.btSetInOut.Enabled = false;
				this.pictureBoxPreview.Visible = false;
			}
        }
		//---
        private void listFiles_DoubleClick(object sender, System.EventArgs e) 
        {
			if (this.listFiles.SelectedItems.Count > 0)
			{
				try
				{
					// The played file is switched in every case. Playback starts only from a
					// stopped state, so a running or paused playout just jumps to the new file.
					m_objPlayout.SetPlayedFile((Int32)this.listFiles.SelectedItems[0].Tag);
					MGO_INFO	playerInfo;
					m_objPlayout.GetInfo(out playerInfo);
					if (playerInfo.eState != eMGState.MGST_PLAYING &&
						playerInfo.eState != eMGState.MGST_PAUSED)
						m_objPlayout.Start(0);
					listFiles_SelectedIndexChanged(sender, e);
				}
				catch(Exception ex) {}
			}
        }
		//---
        private void listFiles_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
        {
			// Delete uses the same path as the Remove button.
			if (e.KeyCode == System.Windows.Forms.Keys.Delete) this.buttonRemove_Click(sender, e);
        }
		//---
        private void listFiles_MouseClick(object sender, System.Windows.Forms.MouseEventArgs e)
        {
			if (e.Button == MouseButtons.Right)
			{
				// The menu opens where the list was clicked, turned into screen coordinates.
				this.contextMenuFile.Show(this.listFiles.PointToScreen(e.Location));
			}
        }
		//---
        private void refereshListToolStripMenuItem_Click(object sender, System.EventArgs e)
        {
			this.UpdateList();
        }
		//---
        private void switchToFileToolStripMenuItem_Click(object sender, System.EventArgs e)
        {
			if (this.listFiles.SelectedItems.Count > 0)
			{
				// Unlike a double click, this only switches the played file and never starts
				// playback.
				try {m_objPlayout.SetPlayedFile((Int32)this.listFiles.SelectedItems[0].Tag);}
				catch(Exception ex) {}
			}
        }
		//---
        private void trimmerColorsDialogToolStripMenuItem_Click(object sender, System.EventArgs e)
        {
			if (this.listFiles.SelectedItems.Count > 0)
			{
				try
				{
					// The trimmer form works on the file with this index. Its changes reach the
					// playout through ApplyPropsChanges only when it returns OK.
					this.m_formTrimmer.m_nFile = (Int32)this.listFiles.SelectedItems[0].Tag;
					if (this.m_formTrimmer.ShowDialog(this) == DialogResult.OK)
					{
						// Apply changes
						this.m_objPlayout.ApplyPropsChanges(this.m_formTrimmer.m_nFile, this.m_formTrimmer.m_pMGPlayer);
					}
					// Stop preview
					this.m_formTrimmer.m_pMGPlayer.Close();
				}
				catch(Exception ex) {}
			}
        }
		//---
        private void buttonRemove_Click(object sender, System.EventArgs e) 
        {
			if (listFiles.SelectedItems.Count > 0) 
			{
				try
				{
					// The row position is saved so a neighbouring row can be selected after the
					// rebuild. For example, with 3 rows, removing row 2 leaves 2 rows, and nIndex
					// drops to 1.
					int nIndex = listFiles.SelectedIndices[0];
					m_objPlayout.RemoveFile((int)listFiles.SelectedItems[0].Tag);
					listFiles.Items.Remove(listFiles.SelectedItems[0]);
					UpdateList();
					if (nIndex >= listFiles.Items.Count) nIndex--;
					if (listFiles.Items.Count > 0)
						listFiles.Items[nIndex].Selected = true;
				}
				catch(Exception ex) {}
			}
        }
		//---
        private void buttonUp_Click(object sender, System.EventArgs e) 
        {
			// The guard stops the first row moving up. The playout index is moved by one, then the
			// selection follows the row to its new position after the rebuild.
			if (listFiles.SelectedItems.Count > 0 && this.listFiles.SelectedIndices[0] > 0)
			{
				try
				{
					int nIndex = listFiles.SelectedIndices[0];
					m_objPlayout.ChangeFileIndex((int)listFiles.SelectedItems[0].Tag, (int)listFiles.SelectedItems[0].Tag - 1, 0);
					UpdateList();
					listFiles.Items[nIndex].Selected = false;
					listFiles.Items[nIndex - 1].Selected = true;
				}
				catch(Exception ex) {}
			}
        }
		//---
        private void buttonDown_Click(object sender, System.EventArgs e) 
        {
			// The guard stops the last row moving down.
			if (listFiles.SelectedItems.Count > 0 && 
				this.listFiles.SelectedIndices[0] < this.listFiles.Items.Count - 1)
			{
				try
				{
					int nIndex = listFiles.SelectedIndices[0];
					m_objPlayout.ChangeFileIndex((int)listFiles.SelectedItems[0].Tag, (int)listFiles.SelectedItems[0].Tag + 1, 0);
					UpdateList();
					listFiles.Items[nIndex].Selected = false;
					listFiles.Items[nIndex + 1].Selected = true;
				}
				catch(Exception ex) {}
			}			
        }
		//---
        private void buttonSave_Click(object sender, System.EventArgs e) 
        {
			if (saveFileDialog.ShowDialog(this) == DialogResult.OK)
			{
				string strText = "";
				try
				{
					// SaveList returns the playlist as text. That text is written as-is to the
					// chosen file, and a failure here skips the write.
					m_objPlayout.SaveList(out strText);
				}
				catch (Exception ex) {MessageBox.Show(this, "Error save playlist to '" + saveFileDialog.FileName +
										 "' file.", "AlnoDex Playout Demo"); return;}
				StreamWriter sw = new StreamWriter(saveFileDialog.FileName);
				try
				{
					// A failed write is ignored, and the file may be left empty or partial.
					sw.Write(strText);
				}
				catch(Exception ex) {}
				// The writer is closed even when Write fails.
				sw.Close();
			}
		}
		//---
        private void buttonLoad_Click(object sender, System.EventArgs e) 
        {
			if (openFileDialog.ShowDialog(this) == DialogResult.OK)
			{
				try 
				{
					this.m_objPlayout.LoadList(openFileDialog.FileName);
					// Keep-aspect is applied again after loading, using the checkbox state.
					this.m_objPlayout.KeepAspect(0, Bool2Int(this.checkKeepAspect.Checked));
				}
				catch (Exception ex) {MessageBox.Show(this, "Error load playlist from '" + openFileDialog.FileName +
										 "' file. Check file format", "MediaLooks Playout Demo");}
				// Outputs are probed again and the rows rebuilt, even if the load failed.
				Fill_and_CheckCapture();
				UpdateList();
				if (this.listFiles.Items.Count > 0)
				{
					// A collection built over listFiles changes the list's real selection, so
					// Add(0) selects the first row.
					ListView.SelectedIndexCollection selIndex = new ListView.SelectedIndexCollection(this.listFiles);
					selIndex.Clear();
					selIndex.Add(0);
				}
			}
        }
		//---
        private void buttonExpand_Click(object sender, System.EventArgs e) 
        {
			// The width is the toggle: over 300 means the panel is expanded, so it collapses to
			// the compact 273-pixel layout.
			if (this.panelList.Width > 300)
			{
				this.panelList.Width = 273;
				this.panelList.Height = 397;
				this.listFiles.Width = 273;
				this.listFiles.Left = 0;
				this.listFiles.Top = 0;
				this.panelControls.Left = 0;
				this.panelControls.Top = this.listFiles.Height + 8;
				this.panelList.BorderStyle = BorderStyle.None;
				this.panelList.BackColor = Color.White;
				this.buttonExpand.Text = ">>";
			}
			else
			{
				this.panelList.Width = 818;
				this.panelList.Height = 413;
				this.listFiles.Width = 800;
				this.listFiles.Left = 8;
				this.listFiles.Top = 8;
				// The controls are centred under the wider list. With an 818-pixel panel and
				// 400-pixel controls, Left is (818-400)/2 = 209.
				this.panelControls.Left = (this.panelList.Width - this.panelControls.Width) / 2;
				this.panelControls.Top = this.listFiles.Height + 16;
				this.panelList.BorderStyle = BorderStyle.FixedSingle;
				this.panelList.BackColor = Color.WhiteSmoke;
				this.buttonExpand.Text = "<<";
			}
        }
		#endregion

		#region External functions
		//---
        private void Fill_and_CheckCapture()
        {
			// Prepare output list
			this.panelOutput.Enabled = false;
			// Output starts off and the panel disabled. They are enabled again only if at least
			// one device is found below.
			this.checkOutput.Checked = false;
			this.comboOutput.Items.Clear();
			// Check for DV ouput device
			try
			{
				if (this.m_objDVCapture == null) this.m_objDVCapture = new CoDVTapeCaptureClass();
				int nCount = 0;
				this.m_objDVCapture.GetAvailableDeviceCount(out nCount);
				for (int i = 0; i < nCount; i++)
				{
					string strFile = "";
					m_objDVCapture.GetDeviceName(i, out strFile);
					comboOutput.Items.Add(new CDeviceInfo(2, strFile, 0, strFile));
				}
			}
			catch(Exception ex) {}

			// Check for DeckLink output screen or audio device
			try
			{
				if (this.m_objDLCapture == null) this.m_objDLCapture = new CoDeckLinkSinkClass();
				int nCount2 = 0;
				this.m_objDLCapture.GetAvailableDeviceCount(out nCount2, MGDECKLINKLib.eMGDeviceType.MGDEV_DECKLINK);
				for (int i = 0; i < nCount2; i++)
				{
					string strFile = "";
					this.m_objDLCapture.GetDeviceName(i, out strFile, MGDECKLINKLib.eMGDeviceType.MGDEV_DECKLINK);
					int nNumLines = 0;
					// SetDevice comes before GetLinesCount so that the line count and names read
					// below belong to this device. Each line becomes its own type 4 entry.
					this.m_objDLCapture.SetDevice(strFile, MGDECKLINKLib.eMGDeviceType.MGDEV_DECKLINK);
					m_objDLCapture.GetLinesCount(out nNumLines, MGDECKLINKLib.eMGDeviceType.MGDEV_DECKLINK);
					for (int nLine = 0; nLine < nNumLines; nLine++)
					{
						string strLine = "";
						m_objDLCapture.GetLineName(nLine, out strLine, MGDECKLINKLib.eMGDeviceType.MGDEV_DECKLINK);
						comboOutput.Items.Add(new CDeviceInfo(4, strFile, nLine, strFile + 
							" [" + strLine + "]"));
					}
				}
			}
			catch(Exception ex) {}
			// Check device add allow output control
			if (this.comboOutput.Items.Count > 0)
			{
				this.panelOutput.Enabled = true;
				this.checkOutput.Enabled = true;
				this.comboOutput.Enabled = true;
				this.checkOutput.Checked = false;
				// The first device is selected but output is left unchecked. UpdateOutput may then
				// reselect an earlier device.
				this.comboOutput.SelectedIndex = 0;
			}

			// Check for MG ASF encoding
			try
			{
				// Initialising the ASF sink on the playout is a probe. The streaming panel and
				// convert button are enabled only when every step succeeds, and the sink is closed
				// again.
				if (this.m_objASFCapture == null) this.m_objASFCapture = new CoMLCaptureASFClass();
				this.m_objASFCapture.Close();
				ASF_PROPS lProps;
				m_objASFCapture.GetASFProps(out lProps);
				// The probe bitrate is 1024 * 1024 * 2 = 2,097,152.
				lProps.nBitrate = 1024 * 1024 * 2;
				m_objASFCapture.SetASFProps(ref lProps);
				this.m_objASFCapture.Init(this.m_objPlayout, "");
				panelStreaming.Enabled = true;
				buttonConvert.Enabled = true;
				this.m_objASFCapture.Close();
			}
			catch(Exception ex) {}

			// Check for MG RTMP streaming
			try
			{
				// The RTMP sink is only created and closed here. It is set up when the RTMP box is
				// checked.
				if (this.m_objFMECapture == null) this.m_objFMECapture = new CoRTMPCaptureClass();
				this.m_objFMECapture.Close();
			}
			catch(Exception ex) {}
        }

		//---
        private void checkBoxNetwork_CheckedChanged(object sender, System.EventArgs e) 
        {
			if (this.checkBoxHTTP.Checked)
			{
				try
				{
					ASF_PROPS lProps;
					this.m_objASFCapture.GetASFProps(out lProps);
					// The bitrate box is multiplied by 1024, so 1000 gives 1,024,000. Setting
					// nHours to -1 in the start timecode is passed on unchanged.
					lProps.nBitrate = (Int32)this.numericBitrate.Value * 1024;
					lProps.nFlags = ASF_FLAGS.ASF_1PASSVBR;
					this.m_objASFCapture.SetASFProps(ref lProps);
					MLCAPTUREASFLib.MG_TIMECODE startTC = new MLCAPTUREASFLib.MG_TIMECODE();
					startTC.nHours = -1;
					this.m_objASFCapture.SetStartTimecode(ref startTC);
					PUBLISH_PROPS lPublish = new PUBLISH_PROPS();
					// HTTP publishing is set on the chosen port before Init and Start, because the
					// settings are given to the sink before it starts.
					lPublish.bHTTPStreaming = 1;
					lPublish.nHTTPPort = (Int32)this.numericPort.Value;
					this.m_objASFCapture.SetPublishProps(ref lPublish);
					this.m_objASFCapture.Init(this.m_objPlayout, "MG ASF Capture");
					this.m_objASFCapture.Start(0);
				}
				catch(Exception ex) 
				{
					MessageBox.Show(this, "Error start WMV sreaming:\n\r" + ex.ToString(), 
						"MediaLooks MG Playout Demo");
					// On failure the box is unchecked so the checkbox matches the sink that did
					// not start.
					this.checkBoxHTTP.Checked = false;
				}
			}
			else
			{
				try {this.m_objASFCapture.Stop();}
				catch(Exception ex) {}
			}
        }
		//---
        private void checkBoxRTMP_CheckedChanged(object sender, System.EventArgs e) 
        {
			if (this.checkBoxRTMP.Checked)
			{
				try
				{
					MG_RTMP_ENCODE_PROPS	pStreamProps = new MG_RTMP_ENCODE_PROPS();
					// Unlike the HTTP path, the bitrate box value is passed as-is for video, and
					// audio is fixed at 96.
					pStreamProps.nVideoBitrate = (Int32)this.numericBitrate.Value;
					pStreamProps.nAudioBitrate = 96;
					pStreamProps.eEncodeType = eMGRT_EncodeType.RT_ENCODE_H264_AVCC_MOV;
					this.m_objFMECapture.SetEncodingProps(ref pStreamProps, "");
					this.m_objFMECapture.SetFileName(this.textBoxRTMPLink.Text, 0);
					this.m_objFMECapture.Init(this.m_objPlayout, "MG RTMP Capture");
					// The streaming timer runs only while RTMP streaming is active and is turned
					// off in the unchecked branch.
					this.m_objFMECapture.Start(1);
					this.timerStreaming.Enabled = true;
				}
				catch(Exception ex) 
				{
					MessageBox.Show(this, "Error start RTMP sreaming:\n\r" + ex.ToString(), 
						"MediaLooks MG Playout Demo");
					this.checkBoxRTMP.Checked = false;
				}
			}
			else
			{
				try {this.m_objFMECapture.Stop();}
				catch(Exception ex) {}
				this.timerStreaming.Enabled = false;
			}
        }
		#endregion

		#region Output capture control routines
		//---
        private void checkOutput_CheckedChanged(object sender, System.EventArgs e) 
        {
			if (checkOutput.Checked == false)
			{
				// Each sink is closed in its own try block, so a failure closing one still lets
				// the other close.
				try {m_objDLCapture.Close();}
				catch(Exception ex) {}
				try {m_objDVCapture.Close();}
				catch(Exception ex) {}
			}
			else UpdateOutputDevice();
        }
		#endregion
	}
}

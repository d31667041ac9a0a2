/*
 * Builds a Windows Forms player that plays one file through a playout object, shows it in a panel
 * through a preview object and can also route it to a chosen hardware output line. Form1_Load
 * creates and configures the playout and the preview, binds the preview to the playout, and then
 * fills the output list. The Play, Pause and Stop buttons act on the shared playout object. The
 * check box opens or closes the device sink, which is initialised with that same playout object.
 * Each handler catches its own errors and shows them in a message box instead of letting them
 * escape.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace SimplePlayer_CSharp
{
	public class Form1 : Form
	{
		#region Form initialisation
		private Panel panelPreview;
		private TextBox tbFilePath;
		private Button buttonPlay;
		private Button buttonStop;
		private Button buttonPause;
		private CheckBox checkOutput;
		private ComboBox comboOutput;

		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		public Form1()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing && ( components != null ) )
			{
				components.Dispose();
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.panelPreview = new System.Windows.Forms.Panel();
			this.tbFilePath = new System.Windows.Forms.TextBox();
			this.buttonPlay = new System.Windows.Forms.Button();
			this.buttonStop = new System.Windows.Forms.Button();
			this.buttonPause = new System.Windows.Forms.Button();
			this.checkOutput = new System.Windows.Forms.CheckBox();
			this.comboOutput = new System.Windows.Forms.ComboBox();
			this.SuspendLayout();
			// 
			// panelPreview
			// 
			this.panelPreview.Location = new System.Drawing.Point(12, 12);
			this.panelPreview.Name = "panelPreview";
			this.panelPreview.Size = new System.Drawing.Size(462, 390);
			this.panelPreview.TabIndex = 1;
			// 
			// tbFilePath
			// 
			this.tbFilePath.Location = new System.Drawing.Point(12, 408);
			this.tbFilePath.Name = "tbFilePath";
			this.tbFilePath.Size = new System.Drawing.Size(462, 20);
			this.tbFilePath.TabIndex = 2;
			this.tbFilePath.Text = "D:\\TEMP\\sample613406.mpg";
			// 
			// buttonPlay
			// 
			this.buttonPlay.Location = new System.Drawing.Point(108, 434);
			this.buttonPlay.Name = "buttonPlay";
			this.buttonPlay.Size = new System.Drawing.Size(75, 23);
			this.buttonPlay.TabIndex = 3;
			this.buttonPlay.Text = "Play";
			this.buttonPlay.UseVisualStyleBackColor = true;
			this.buttonPlay.Click += new System.EventHandler(this.buttonPlay_Click);
			// 
			// buttonStop
			// 
			this.buttonStop.Location = new System.Drawing.Point(270, 434);
			this.buttonStop.Name = "buttonStop";
			this.buttonStop.Size = new System.Drawing.Size(75, 23);
			this.buttonStop.TabIndex = 4;
			this.buttonStop.Text = "Stop";
			this.buttonStop.UseVisualStyleBackColor = true;
			this.buttonStop.Click += new System.EventHandler(this.buttonStop_Click);
			// 
			// buttonPause
			// 
			this.buttonPause.Location = new System.Drawing.Point(189, 434);
			this.buttonPause.Name = "buttonPause";
			this.buttonPause.Size = new System.Drawing.Size(75, 23);
			this.buttonPause.TabIndex = 5;
			this.buttonPause.Text = "Pause";
			this.buttonPause.UseVisualStyleBackColor = true;
			this.buttonPause.Click += new System.EventHandler(this.buttonPause_Click);
			// 
			// checkOutput
			// 
			this.checkOutput.AutoSize = true;
			this.checkOutput.Enabled = false;
			this.checkOutput.Location = new System.Drawing.Point(12, 463);
			this.checkOutput.Name = "checkOutput";
			this.checkOutput.Size = new System.Drawing.Size(112, 17);
			this.checkOutput.TabIndex = 30;
			this.checkOutput.Text = "Output to Device:";
			this.checkOutput.UseVisualStyleBackColor = true;
			this.checkOutput.CheckedChanged += new System.EventHandler(this.checkOutput_CheckedChanged);
			// 
			// comboOutput
			// 
			this.comboOutput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboOutput.FormattingEnabled = true;
			this.comboOutput.Location = new System.Drawing.Point(12, 482);
			this.comboOutput.Name = "comboOutput";
			this.comboOutput.Size = new System.Drawing.Size(462, 21);
			this.comboOutput.TabIndex = 29;
			// 
			// Form1
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(489, 511);
			this.Controls.Add(this.checkOutput);
			this.Controls.Add(this.comboOutput);
			this.Controls.Add(this.buttonPause);
			this.Controls.Add(this.buttonStop);
			this.Controls.Add(this.buttonPlay);
			this.Controls.Add(this.tbFilePath);
			this.Controls.Add(this.panelPreview);
			this.Name = "Form1";
			this.Text = "Simple Player";
			this.Load += new System.EventHandler(this.Form1_Load);
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion
		#endregion

		#region MG Objects intialisation
		/// <summary>
		/// The playout, preview and device sink are created once and shared by every handler below;
		/// the sink is created lazily in fillDeviceList.
		/// </summary>
		MGPLAYOUTLib.CoMGPlayoutClass m_objPlayout;
		MGCORELib.CoMGPreviewClass m_objPreview;
		MGDECKLINKLib.CoDeckLinkSinkClass m_objDLCapture;

		private void Form1_Load(object sender, System.EventArgs e)
		{
			try
			{
				#region Init playout
				// Create main object
				m_objPlayout = new MGPLAYOUTLib.CoMGPlayoutClass();

				// Output format for the playout is 720x576 UYVY at rate 25 with bottom-field-first
				// interlace, and the audio is 2 channels of 16-bit samples at 48000 Hz; these must
				// be set before Init further down.
				MGPLAYOUTLib.MG_VID_PROPS stPlayoutOutputVideoProps = new MGPLAYOUTLib.MG_VID_PROPS();
				stPlayoutOutputVideoProps.fccType = MGPLAYOUTLib.eMGFCC.eMGFCC_UYVY;
				stPlayoutOutputVideoProps.nWidth = 720;
				stPlayoutOutputVideoProps.nHeight = 576;
				stPlayoutOutputVideoProps.nAspectX = 4;	
				stPlayoutOutputVideoProps.nAspectY = 3;
				stPlayoutOutputVideoProps.dblRate = 25;
				stPlayoutOutputVideoProps.eInterlace = MGPLAYOUTLib.eMGInterlace.eMGInterlace_BFF;
				stPlayoutOutputVideoProps.eKeepAspect = MGPLAYOUTLib.eMGKeepAspect.eMGKeepAspect_AnamorphLetterBox;
				MGPLAYOUTLib.MG_AUD_PROPS stPlayoutOutputAudioProps = new MGPLAYOUTLib.MG_AUD_PROPS();
				stPlayoutOutputAudioProps.nChannels = 2;
				stPlayoutOutputAudioProps.nBitsPerSample = 16;
				stPlayoutOutputAudioProps.nSamplesPerSec = 48000;
				m_objPlayout.SetOutputProps(ref stPlayoutOutputVideoProps, ref stPlayoutOutputAudioProps);
				m_objPlayout.EnableAudio(0,0);
				m_objPlayout.EnableVideo(0,0);
				
				// Set bars background, to have something on the screen if no files playing
				m_objPlayout.SetBackground("bars");
				#endregion

				#region Init preview
				// Create main object
				m_objPreview = new MGCORELib.CoMGPreviewClass();

				// Set Window handle
				m_objPreview.SetOutputWindow(0,panelPreview.Handle.ToInt32(),panelPreview.Handle.ToInt32());
				m_objPreview.EnableVideo(0,1);
				m_objPreview.EnableAudio(0,1);
				m_objPreview.KeepAspect(0,1);
				#endregion Init preview

				// Initialize objects just after creation and property set
				m_objPlayout.Init(1,"Medilooks playout");
				// The preview's Init receives the playout object, so the playout is initialised on
				// the line before it.
				m_objPreview.Init(m_objPlayout,"Medilooks preview");

				// Start preview
				m_objPreview.Start(0);
				fillDeviceList();
			}
			catch (Exception ex)
			{
				// A failure anywhere in setup leaves later fields unassigned; the handlers then
				// fail inside their own try blocks and show their own messages.
				MessageBox.Show(this,
					"Error initialize MediaLooks Playout:\n"+ex.ToString(),
					"MediaLooks MG Playout Demo");
			}
		}

		private void fillDeviceList()
		{
			int nDevCount, nDevice;
			int nOutputCount, nOutput;
			string sDevice, strOutput;

			if (m_objDLCapture == null)
				m_objDLCapture = new MGDECKLINKLib.CoDeckLinkSinkClass();
	
			// Unchecking here raises checkOutput_CheckedChanged only if the box was checked, and
			// that handler closes the sink.
			checkOutput.Checked = false;
			comboOutput.Items.Clear();
			try
			{
                if (m_objDLCapture == null)
                    m_objDLCapture = new MGDECKLINKLib.CoDeckLinkSinkClass();

				// Get count of device installed, by iterating get each device name
				nDevCount=0;
				// Devices are walked by index, and each device is made current with SetDevice so
				// that its own lines can be counted and named.
				m_objDLCapture.GetAvailableDeviceCount(out nDevCount, MGDECKLINKLib.eMGDeviceType.eMGDeviceType_Output);
				for (nDevice=0; nDevice<nDevCount; nDevice++)
				{
					// Get device name
					m_objDLCapture.GetDeviceName(nDevice, out sDevice, MGDECKLINKLib.eMGDeviceType.eMGDeviceType_Output);

					// Get line count
					int nLineCount = 0;
					m_objDLCapture.SetDevice(sDevice, MGDECKLINKLib.eMGDeviceType.eMGDeviceType_Output);
					m_objDLCapture.GetLinesCount(out nLineCount, MGDECKLINKLib.eMGDeviceType.eMGDeviceType_Output);
					// Each line becomes one list entry; its label is built like "DeviceName
					// [LineName]" and is shown through CDeviceInfo.ToString.
					for (nOutput=0; nOutput<nLineCount; nOutput++)
					{
						// Get line name (separate port, on device)
						m_objDLCapture.GetLineName(nOutput, out strOutput, MGDECKLINKLib.eMGDeviceType.eMGDeviceType_Output);

						// Add line info to output list
						comboOutput.Items.Add(new CDeviceInfo((int)MGDECKLINKLib.eMGDeviceType.eMGDeviceType_Output, sDevice, nOutput, sDevice+" ["+strOutput+"]"));
					}
				}
			}
			catch (Exception )
			{
			}

			// The check box starts disabled, so output can be turned on only when at least one
			// line was found, and the first line is preselected.
			if (comboOutput.Items.Count>0)
			{
				checkOutput.Enabled = true;
				comboOutput.Enabled = true;
				checkOutput.Checked = false;
				comboOutput.SelectedIndex = 0;
			}
		}
		#endregion

		#region Controls events
		/// <summary>
		/// Start playout
		/// </summary>
		private void buttonPlay_Click(object sender, System.EventArgs e)
		{
			try
			{
				int nID;

				// Add file
				m_objPlayout.AddFile(tbFilePath.Text, out nID);

				// Start it (preview starts automatically on play:)
				m_objPlayout.SetPlayedFile(nID);
				m_objPlayout.Start(0);
				// Resets the label so the pause button again offers to pause after a fresh start.
				buttonPause.Text = "Pause";
			}
			catch (Exception ex)
			{
				MessageBox.Show(this,
					"Error start playing:\n"+ex.ToString(),
					"MediaLooks MG Playout Demo");
			}
		}

		private void buttonPause_Click(object sender, System.EventArgs e)
		{
			try
			{
				// Get info
				MGPLAYOUTLib.MGO_INFO stInfo;
				m_objPlayout.GetInfo(out stInfo);
				
				// Reads the live state rather than the button text, so the toggle stays right even
				// if the label is out of step.
				if (stInfo.eState == MGPLAYOUTLib.eMGState.eMGState_IN_PAUSE)
				{
					// Continue from pause
					m_objPlayout.Start(1);
					buttonPause.Text = "Pause";
				}
				else
				{
					m_objPlayout.Pause();
					buttonPause.Text = "Continue";
				}
			}
			catch (Exception ex)
			{
				MessageBox.Show(this,
					"Error pause playing:\n"+ex.ToString(),
					"MediaLooks MG Playout Demo");
			}
		}

		/// <summary>
		/// Hard STOP
		/// </summary>
		private void buttonStop_Click(object sender, System.EventArgs e)
		{
			try
			{
				m_objPlayout.Stop();
				buttonPause.Text = "Pause";
			}
			catch (Exception ex)
			{
				MessageBox.Show(this,
					"Error stop playing:\n"+ex.ToString(),
					"MediaLooks MG Playout Demo");
			}
		}

		private void checkOutput_CheckedChanged(object sender, EventArgs e)
		{
			if (!checkOutput.Checked)
			{
				try
				{
                    // Errors from Close are ignored, because the sink may not have been opened.
                    m_objDLCapture.Close();
				}
				catch (Exception )
				{
				}
			}
			else
				UpdateOutputDevice();
		}

		private void UpdateOutputDevice()
		{
			try
			{
				// If we change device, close previous
				try
				{
					// Closes any earlier connection before switching to the newly selected line.
					m_objDLCapture.Close();
				}
				catch (Exception )
				{
				}

				// If devices selected, connect
				CDeviceInfo stDevice = (CDeviceInfo)comboOutput.SelectedItem;

				// The sink is pointed at the stored device and line, initialised with the playout
				// object and only then started.
				m_objDLCapture.SetDevice(stDevice.m_sDevice, MGDECKLINKLib.eMGDeviceType.eMGDeviceType_Output);
				m_objDLCapture.SetLine(stDevice.m_nOutput, MGDECKLINKLib.eMGDeviceType.eMGDeviceType_Output);

				// Init with playout object
                m_objDLCapture.Init(m_objPlayout, "MG DeckLink Sink");

				// And start
				m_objDLCapture.Start(1);
				
				// Update PreviewAudio source on output
				m_objPlayout.RestartPreview();


			}
			catch (Exception )
			{
				MessageBox.Show(this,
					"Error start output to external device.",
					"MediaLooks MG Playout Demo");
				// Unchecking here raises CheckedChanged again, which calls Close on the sink.
				checkOutput.Checked = false;
				return;
			}
		}

		#endregion
	}

	/// <summary>
	/// Holds one output line as a list entry: the device type as an int, the device name, the line
	/// index and the display label.
	/// </summary>
	class CDeviceInfo
	{
		public int m_nType;
		public string m_sDevice;
		public int m_nOutput;
		public string m_strName;

		public CDeviceInfo(int _nType, string _sDevice, int _nOutput, string _strName)
		{
			m_nType = _nType;
			m_sDevice = _sDevice;
			m_nOutput = _nOutput;
			m_strName = _strName;
		}

		/// <summary>
		/// The ComboBox calls this to get the text it shows for each entry.
		/// </summary>
		public override string ToString()
		{
			return m_strName;
		}
	}
}

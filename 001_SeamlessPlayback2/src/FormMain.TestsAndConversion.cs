/*
 * Handles the secondary controls of the main playout form: sending text files to
 * character-generator compositions, two stress tests that run on worker threads, drag-and-drop of
 * files, conversion of the playout output to a WMV or AVI file, background and tag editing, and
 * saving a single frame. Almost every handler acts on the shared m_objPlayout object and ignores
 * or reports its exceptions. The worker threads change the UI only through Invoke and are stopped
 * by Interrupt from the same button that started them. m_bFileConvert records whether a conversion
 * is running, so that buttonConvert_Click knows whether to call StartConversion or StopConversion.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Threading;

namespace SeamlessPlayback2
{
	public partial class FormMain : System.Windows.Forms.Form
	{
		private void buttonCGBrowseWeather_Click(object sender, System.EventArgs e)
		{
			OpenFileDialog	oDlg = new OpenFileDialog();

			oDlg.InitialDirectory	= m_sDemoPath;
			oDlg.Filter				= "Text Files (*.txt)|*.txt";

			if( oDlg.ShowDialog( this ) == System.Windows.Forms.DialogResult.OK )
			{
				try
				{
					// The entry time is passed unchanged when the checkbox is ticked and negated
					// when it is not (5 becomes -5). Weather and stocks share checkBoxCGStocks
					// because both target the "stocks-n-weather" composition.
					double	dTime = (double)numericEnterTime.Value;

					if( !checkBoxCGStocks.Checked )
					   	dTime *= -1;

					String	sContent = "weather::content='" + oDlg.FileName + "'";
					m_objMLCharGen.CompositionsDisplay("stocks-n-weather", sContent, dTime, 0, (double)numericEnterTime.Value);
				}
				catch( Exception )
				{
					// If the composition call fails, the matching checkbox is disabled.
					checkBoxCGStocks.Enabled = false;
				}
			}
		}

		private void buttonCGBrowseStocks_Click(object sender, System.EventArgs e)
		{
			OpenFileDialog	oDlg = new OpenFileDialog();

			oDlg.InitialDirectory	= m_sDemoPath;
			oDlg.Filter				= "Text Files (*.txt)|*.txt";

			if( oDlg.ShowDialog( this ) == System.Windows.Forms.DialogResult.OK )
			{
				try
				{
					double	dTime = (double)numericEnterTime.Value;

					if( !checkBoxCGStocks.Checked )
					   	dTime *= -1;

					String	sContent = "stocks::content='" + oDlg.FileName + "'";
					m_objMLCharGen.CompositionsDisplay("stocks-n-weather", sContent, dTime, 0, (double)numericEnterTime.Value);
				}
				catch( Exception )
				{
					checkBoxCGStocks.Enabled = false;
				}
			}
		}

		private void buttonCGBrowseNews_Click(object sender, System.EventArgs e)
		{
			OpenFileDialog	oDlg = new OpenFileDialog();

			oDlg.InitialDirectory	= m_sDemoPath;
			oDlg.Filter				= "Text Files (*.txt)|*.txt";

			if( oDlg.ShowDialog( this ) == System.Windows.Forms.DialogResult.OK ) 
			{
				try
				{
					double	dTime = (double)numericEnterTime.Value;

					// Same pattern as the weather and stocks handlers, but it uses the "news"
					// composition and its own checkbox.
					if( !checkBoxCGNews.Checked )
					   	dTime *= -1;

					String	sContent = "news::content='" + oDlg.FileName + "'";
					m_objMLCharGen.CompositionsDisplay("news", sContent, dTime, 0, (double)numericEnterTime.Value);
				}
				catch( Exception )
				{
					checkBoxCGNews.Enabled = false;
				}
			}
		}

		private void buttonCGConfig_Click(object sender, System.EventArgs e)
		{
			// The generator is handed over before the lists are refreshed, so that both lists read
			// from the current object.
			m_formCG.m_pMLCharGen	= m_objMLCharGen;
			// Hide followed by Show re-shows the form with this form as owner, even when it is
			// already open.
			m_formCG.Hide();
			m_formCG.Show( this );
			m_formCG.UpdateList();
			m_formCG.UpdateCompositionsList();				
		}

		private void buttonTest_Click(object sender, System.EventArgs e)
		{
			// A running test is stopped by Interrupt. The ThreadInterruptedException is raised at
			// the thread's next blocking call, and its catch then restores the button and label.
			if (m_theThread1 != null && m_theThread1.IsAlive)
			{
				if( m_theThread1 != null )
					m_theThread1.Interrupt();
			}
			else
			{
				try
				{
					// Playback start errors are ignored so that the test can still run.
					m_objPlayout.Start( 0 );
				}
				catch( Exception )
				{}

				m_nTest1		= 0;
				m_theThread1	= new System.Threading.Thread( new System.Threading.ThreadStart( this.ThreadTest1 ) );
				m_theThread1.Start();

				// SendToBack followed by BringToFront puts the label on top of the other controls.
				labelTest.SendToBack();
				labelTest.Visible	= true;
				labelTest.BringToFront();
			}
		}

		private void ThreadTest1()
		{
			try
			{	
				this.Invoke( new MethodInvoker( delegate { buttonTest.Text	= "Stop Test 1"; } ) );

				while( true )
				{
					m_nTest1++;
				
					// add delay
					Random	rnd			= new Random();
					// nDelay is in [0, 999]. Values above 500 trigger a long, visible pause.
					// Smaller values only yield the thread.
					int		nDelay		= rnd.Next( 1000 );

					this.Invoke( new MethodInvoker( delegate
					{
						labelTest.BackColor	= (nDelay > 500) ? Color.FromArgb( 192, 0, 0 ) : Color.Red;
						// The "0000" format pads the counter, so 7 is shown as "0007".
						labelTest.Text		= "TEST 1 - " + m_nTest1.ToString( "0000" );
					} ) );

					int	nCount = 0;
					m_objPlayout.GetFileCount( out nCount );

					// select random
					Random	rnd2		= new Random(); 
					// Picks a file index in [0, nCount). Random.Next(0) returns 0, so an empty
					// list still yields index 0.
					int		nFile		= rnd2.Next( nCount );
					m_objPlayout.SetPlayedFile( nFile );

					// The label turns green for the length of a long pause, then turns red again
					// on the next pass.
					if( nDelay > 500 )
					{
						this.Invoke( new MethodInvoker( delegate { labelTest.BackColor	= Color.Green; } ) );
						Thread.Sleep( nDelay );
					}
					else
						Thread.Sleep( 0 );
				}
			}
			catch(Exception)
			{
			}

			// Runs after the loop ends through an exception, normally the interrupt. Invoke
			// failures are swallowed, for example when the form is already closed.
			try
			{
				this.Invoke( new MethodInvoker( delegate
				{
					buttonTest.Text	= "Stress Test 1";
					labelTest.Visible	= false;
				} ) );
			}
			catch(Exception)
			{
			}
		}

		private void buttonTest2_Click(object sender, System.EventArgs e)
		{
			if (m_theThread2 != null && m_theThread2.IsAlive)
			{
				// Interrupting wakes the thread from its sleep, which ends the rotation loop.
				if( m_theThread2 != null )
					m_theThread2.Interrupt();
			}
			else
			{
				try
				{
					// Playback is stopped before the playlist is emptied into m_arrFiles.
					m_objPlayout.Stop();

					int	nCount	= 0;
					m_objPlayout.GetFileCount( out nCount );
					// With an empty playlist the method returns here, so no thread is started.
					if( nCount <= 0 )
						return;

					m_arrFiles	= new String[nCount];

					String	sFileName;
					// Reading and removing index 0 each time keeps the order: a list A,B,C becomes
					// m_arrFiles = {A,B,C} and leaves the playlist empty.
					for( int i=0; i<nCount; i++ )
					{
						m_objPlayout.GetFileName( 0, out sFileName );
						m_objPlayout.RemoveFile( 0 );
						m_arrFiles[i] = sFileName;
					}

					// Only the first file is put back. m_nCurFile = 1 points ThreadTest2 at the
					// next one.
					m_nCurFile	= 0;
					int		nNew=0;
					m_objPlayout.AddFile( m_arrFiles[m_nCurFile], out nNew );
					m_nCurFile++;

					m_objPlayout.Start( 1 );
				}
				catch( Exception )
				{
				}

				// Also reached after a caught exception, so the thread starts even if the setup
				// above failed part-way.
				UpdateList();

				m_nTest2		= 0;
				m_theThread2	= new System.Threading.Thread( new System.Threading.ThreadStart( this.ThreadTest2 ) );
				m_theThread2.Start();

				labelTest2.SendToBack();
				labelTest2.Visible	= true;
				labelTest2.BringToFront();				
			}
		}

		private void ThreadTest2()
		{
			try
			{	
				this.Invoke( new MethodInvoker( delegate { buttonTest2.Text	= "Stop Test 2"; } ) );

				while( true )
				{
					m_nTest2++;
				
					// add delay
					Random	rnd			= new Random();
					// The sleep below is nDelay + 2000, that is between 2 and 7 seconds per swap.
					int		nDelay		= rnd.Next( 5000 );

					// Wraps the index before use. With 3 files, index 3 becomes 0, so the rotation
					// cycles A,B,C,A.
					m_nCurFile	%= m_arrFiles.GetLength( 0 );

					Thread.Sleep( nDelay + 2000 );

					this.Invoke( new MethodInvoker( delegate { labelTest2.Text	= "T2 - [" + m_arrFiles[m_nCurFile] + "] " + m_nTest2.ToString( "0000" ); } ) );

					int	nNew=0;
					// The next file is appended and made the played file, and index 0 is then
					// removed. The playlist goes back to a single entry, the new file.
					m_objPlayout.AddFile( m_arrFiles[m_nCurFile], out nNew );
					m_objPlayout.SetPlayedFile( nNew );
					m_objPlayout.RemoveFile( 0 );

					m_nCurFile++;

					// The list refresh runs on the UI thread because it touches controls.
					this.Invoke( new MethodInvoker( delegate { UpdateList(); } ) );
				}
			}
			catch(Exception)
			{
			}

			try
			{
				this.Invoke( new MethodInvoker( delegate
				{
					labelTest2.Visible	= false;
					buttonTest2.Text	= "Stress Test 2";
				} ) );
			}
			catch(Exception)
			{
			}
		}

		private void FormMain_DragDrop(object sender, System.Windows.Forms.DragEventArgs e)
		{
			if( e.Data.GetDataPresent( DataFormats.FileDrop ) )
			{
				String[]	arrFiles = (String[])e.Data.GetData( DataFormats.FileDrop );

				try
				{
					// The in and out points are parsed once and applied to every dropped file. A
					// parse error or a failed add shows the message and skips the remaining files.
					long				nRTIn = String2RT( textBoxIn.Text );
					long				nRTOut = String2RT( textBoxOut.Text );

					for( int i=0, nLen = arrFiles.GetLength( 0 ); i<nLen; i++ )
						AddFile( arrFiles[i], nRTIn, nRTOut );					
				}
				catch( Exception ex )
				{
					System.Windows.Forms.MessageBox.Show( ex.Message );
				}
			}		
		}

		private void FormMain_DragEnter(object sender, System.Windows.Forms.DragEventArgs e)
		{
			// Only file lists are accepted. Any other data gets the None effect, which blocks the
			// drop.
			if( e.Data.GetDataPresent( DataFormats.FileDrop ) )
				e.Effect	= DragDropEffects.Copy;
			else
			e.Effect	= DragDropEffects.None;		
		}

		/// <summary>
		/// Returns false when the save dialog is cancelled, so buttonConvert_Click leaves
		/// m_bFileConvert false. Each playout setting changed here is put back by StopConversion.
		/// </summary>
		private bool StartConversion()
		{
			if( saveFileConvert.ShowDialog( this ) == System.Windows.Forms.DialogResult.OK )
			{
				StopCapture();

				m_objPlayout.Stop();

				m_objPlayout.EnableAudio( 0, 0 );

				m_objPlayout.KeepRate( 0 );

				m_objPlayout.SetBackground( "none" );
				m_objPlayout.SetPlayingMode(MGPLAYOUTLib.eMGPlayingMode.MG_PM_AVAILABLE_SOURCES, 0);	
				// Conversion starts from the first playlist entry.
				m_objPlayout.SetPlayedFile( 0 );

				// FilterIndex is 1-based: the first filter of saveFileConvert selects the ASF/WMV
				// path, any other selects AVI.
				if( saveFileConvert.FilterIndex == 1 )
				{
					// The ASF capture is closed before its properties change and it is initialised
					// again against the playout.
					m_objASFCapture.Close();
					MLCAPTUREASFLib.ASF_PROPS	oProps;
					m_objASFCapture.GetASFProps( out oProps );
					// The numeric value is multiplied by 1024, so 500 gives 512000.
					oProps.nBitrate	= (int)numericBitrate.Value * 1024;
					oProps.nFlags	= MLCAPTUREASFLib.ASF_FLAGS.ASF_FLAGS_WMV;
					m_objASFCapture.SetASFProps( ref oProps );
					m_objASFCapture.Init( m_objPlayout, "MG ASF Capture" );

					// A default-constructed timecode is used as the start timecode.
					MLCAPTUREASFLib.MG_TIMECODE	oTC = new MLCAPTUREASFLib.MG_TIMECODE();
					m_objASFCapture.SetStartTimecode( ref oTC );

					MLCAPTUREASFLib.PUBLISH_PROPS	oPublishProps = new MLCAPTUREASFLib.PUBLISH_PROPS();
					oPublishProps.bFileCapture	= 1;
					oPublishProps.bsFileName		= saveFileConvert.FileName;
					m_objASFCapture.SetPublishProps( ref oPublishProps );

					m_objASFCapture.Start( 1 );
				}
				else
				{
					// The AVI capture object is created on first use and reused afterwards.
					if( m_objAVICapture == null )
						m_objAVICapture = new AVICAPTURELib.CoAVICaptureClass();

					m_objAVICapture.Init( m_objPlayout, "MG AVI Capture" );
					
					String	sCodec = null;
					String	sTryCodecs = "xvid;divx;alnodex";

					String	[]	arrCodecs = sTryCodecs.Split(';');
					// Candidate names are tried in order until FindCodec fills sCodec. If none
					// matches, no codec is set.
					for( int i=0; i<arrCodecs.GetLength(0) && sCodec==null; i++ )
						m_objAVICapture.FindCodec( 0, arrCodecs[i], 0, ref sCodec );

					if( sCodec != null )
					{
						// Errors from SetVideoCodec are ignored, so the capture keeps whatever
						// codec it already had.
						try
						{
							m_objAVICapture.SetVideoCodec( sCodec );
						}
						catch ( Exception )
						{
						}
					}

					String	sACodec = null;
					String	sTryAudioCodecs = "layer-3;mp3";
					String	[]	arrACodecs = sTryAudioCodecs.Split(';');
					// Same search for an audio codec, with the same fallback when nothing matches.
					for( int i=0; i<arrACodecs.GetLength(0) && sACodec==null; i++ )
						m_objAVICapture.FindCodec( 1, arrACodecs[i], 0, ref sACodec );

					if( sACodec != null )
					{
						try
						{
							m_objAVICapture.SetAudioCodec( sACodec );
						}
						catch ( Exception )
						{
						}
					}

					m_objAVICapture.SetFileName( saveFileConvert.FileName, 0 );

					m_objAVICapture.Start( 1 );
				}

				// Capture is started before playback so that output is recorded from the first
				// frame.
				m_objPlayout.Start( 1 );

				labelFileConvert.Visible	= true;
				labelFileConvert.SendToBack();
				labelFileConvert.BringToFront();

				// enable timer
				timerPos.Enabled = true;

				// Transport, streaming and output controls stay disabled until StopConversion.
				trackAll.Enabled				= false;
				buttonConvert.Text = "Stop Conversion";

				btPlay.Enabled			= false;
				btPause.Enabled			= false;
				btStop.Enabled			= false;	
				panelStreaming.Enabled	= false;
				panelOutput.Enabled		= false;

				trackCurrent.Enabled	= false;

				UpdateCurrentFile( 0 );

				return true;
			}
			return false;
		}

		private void StopConversion()
		{
			timerPos.Enabled = false;
			// Either capture object may never have been created, hence the null checks.
			if( m_objASFCapture != null )
				m_objASFCapture.Close();

			if( m_objAVICapture != null )
				m_objAVICapture.Close();

			m_objPlayout.Stop();

			m_objPlayout.SetBackground( "bars" );
			m_objPlayout.SetPlayedFile( 0 );

			// Enable Audio
			m_objPlayout.EnableAudio( 0, 1 );

			m_objPlayout.KeepRate( 1 );

			// Looping follows checkLoop again, whereas StartConversion always passed 0.
			m_objPlayout.SetPlayingMode( MGPLAYOUTLib.eMGPlayingMode.MG_PM_AVAILABLE_SOURCES, (checkLoop.Checked==true)?1:0 );
		
			trackAll.Enabled					= true;	
			trackCurrent.Enabled				= true;
			btPlay.Enabled						= true;
			btPause.Enabled						= true;
			btStop.Enabled						= true;
			panelStreaming.Enabled				= true;
			// The output panel is enabled only when at least one output is listed.
			panelOutput.Enabled					= comboOutput.Items.Count > 0;
			buttonConvert.Text		= "Convert to WMV or AVI File";
			m_bFileConvert			= false;
			labelFileConvert.Visible			= false;
		}

		private void buttonConvert_Click(object sender, System.EventArgs e)
		{
			try
			{
				// Acts as a toggle on m_bFileConvert. An exception leaves the flag unchanged and
				// is shown in a message box.
				if( !m_bFileConvert )
				{
					if( StartConversion() )
						m_bFileConvert = true;
				}
				else
				{
					StopConversion();
					m_bFileConvert = false;
				}
			}
			catch( Exception ex )
			{
				System.Windows.Forms.MessageBox.Show( ex.Message );
			}
		}

		private void comboBoxBack_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			String	sBack = "";
			// Item 0 opens a file browser, and cancelling it leaves the background unchanged.
			// Other items are passed as their display text.
			if( comboBoxBack.SelectedIndex == 0 )
			{
				OpenFileDialog	oDlg = new OpenFileDialog();
				oDlg.Filter =	"Media Files (*.avi,*.asf,*.wmv.*.mov,*.mpg,*.mpeg,*.ts,*.dv,*.bmp,*.jpg,*.tga)|*.avi;*.asf;*.wmv;*.mov;*.mpg;*.mpeg;*.ts;*.dv;*.bmp;*.jpg;*.tga" +
								"|Audio Files (*.mp3,*.wav,*.wma,*.aiff,*.aif)|*.mp3;*.wav;*.wma;*.aiff;*.aif" +
								"|Playlist Files (*.mlp)|*.mlp" +
								"|All Files|*.*";
				if( oDlg.ShowDialog( this ) == System.Windows.Forms.DialogResult.OK )
				{
					sBack = oDlg.FileName;
				}
				else
					return;
			}
			else
				sBack = comboBoxBack.SelectedItem.ToString();

			try
			{
				m_objPlayout.SetBackground( sBack );
			}
			catch( Exception )
			{
				System.Windows.Forms.MessageBox.Show( "Error set '" + sBack + "' background.\n\nNote: DeckLink SDK not support backgrounds." );
			}
		}

		private void labelPosCur_Click(object sender, System.EventArgs e)
		{
			// Assumes Tag already holds a boxed int. A null or other type throws on the cast.
			// UpdatePos reads the toggled value.
			if( (int)labelPosCur.Tag == 0 )
				labelPosCur.Tag = 1;
			else
				labelPosCur.Tag = 0;

			UpdatePos();
		}

		private void labelPosAll_Click(object sender, System.EventArgs e)
		{
			if( (int)labelPosAll.Tag == 0 )
				labelPosAll.Tag = 1;
			else
				labelPosAll.Tag = 0;

			UpdatePos();
		}

		private void checkBoxNoCheck_CheckedChanged(object sender, System.EventArgs e)
		{
			try
			{
				// The checkbox state is converted through Bool2Int, and playout errors are
				// ignored.
				m_objPlayout.NoFileCheck( Bool2Int(checkBoxNoCheck.Checked) );	
			}
			catch( Exception ){}
		}

		private void buttonCaptureFrame_Click(object sender, System.EventArgs e)
		{
			try
			{
				int	nHandle = 0;
				// The playout returns a GDI bitmap handle. Image.FromHbitmap copies it into a
				// managed Bitmap, so DeleteObject has to free the handle afterwards.
				m_objPlayout.CaptureVideoFrame( ref nHandle, MGPLAYOUTLib.eMGCaptureFields.FIELDS_AUTO );

				Bitmap	theBM = Image.FromHbitmap( (IntPtr)nHandle );

				SaveFileDialog	oDlg = new SaveFileDialog();
				oDlg.Filter		= "PNG Files (*.png)|*.png";
				oDlg.DefaultExt	= ".png";
				if( oDlg.ShowDialog( this ) == System.Windows.Forms.DialogResult.OK )
					theBM.Save( oDlg.FileName, System.Drawing.Imaging.ImageFormat.Png );

				// The handle is freed whether the save dialog was confirmed or cancelled.
				DeleteObject( (IntPtr)nHandle );
			}
			catch( Exception ){}
		}

		private void timerStreaming_Tick_1(object sender, System.EventArgs e)
		{
			// Fresh structs receive the RTMP encode and publish statistics on each tick. Query
			// errors are ignored.
			RTMPCAPTURELib.MG_RTMP_ENCODE_STAT	oEncStat1 = new RTMPCAPTURELib.MG_RTMP_ENCODE_STAT();
			RTMPCAPTURELib.MG_RTMP_ENCODE_STAT	oEncStat2 = new RTMPCAPTURELib.MG_RTMP_ENCODE_STAT();
			RTMPCAPTURELib.MG_RTMP_PBL_STAT		oPblStat = new RTMPCAPTURELib.MG_RTMP_PBL_STAT();

			try
			{
				m_objFMECapture.GetRTMPStatistics( ref oEncStat1, ref oEncStat2, ref oPblStat );
			}
			catch( Exception ){}
		}

		private void button1_Click(object sender, System.EventArgs e)
		{
			// Hide followed by Show re-shows m_formBA, even when it is already open.
			m_formBA.Hide();
			m_formBA.Show();
		}

		private void buttonAddTag_Click(object sender, System.EventArgs e)
		{
			// Empty text adds nothing, which also keeps the Substring calls below within range.
			if( comboBoxTag.Text != "" )
			{
				String	sTAG = comboBoxTag.Text;

				// Missing angle brackets are added: "break" becomes "<break>" and "<x" becomes
				// "<x>".
				if( comboBoxTag.Text.Substring(0,1) != "<" )
					sTAG = "<" + sTAG;
	
				if( comboBoxTag.Text.Substring(comboBoxTag.Text.Length-1,1) != ">" )
					sTAG += ">";

				int		nNew = 0;
				// The tag is inserted after the first selected row, or appended when nothing is
				// selected.
				if( listFiles.SelectedIndices.Count != 0 )
				   	m_objPlayout.AddFileAfter( sTAG, listFiles.SelectedIndices[0], ref nNew );
				else
				   	m_objPlayout.AddFile( sTAG, out nNew );

				UpdateList();
			}
		}

		private void checkBoxDemoBA_CheckedChanged(object sender, System.EventArgs e)
		{
			try
			{
				// The property is written only while m_formBA exists. The message notes that it
				// takes effect only after a restart.
				if( m_formBA != null )
				{
					m_objPlayout.SetInternalProps( "!DemoMode", (checkBoxBADemo.Checked==true)?"1":"0" );
					System.Windows.Forms.MessageBox.Show( "You need restart sample for changes to have effects", "AlnoDex Playout Demo" );
				}
			} 
			catch( Exception ){}
		}

		protected override void Dispose( bool disposing )
		{
			// The components container is released only on an explicit Dispose, and the base class
			// is always called.
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
	}
}

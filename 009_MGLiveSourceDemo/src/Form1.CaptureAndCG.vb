' Wires the form's controls to a live video/audio source and the capture, streaming and
' character-generator objects held in the form's fields. Choosing a DV, AVI, ASF or MG capture
' option fills the shared codec and format combo boxes from that object; selecting items then
' configures it, and StartCapture, StopCapturing and buttonSwitchCap_Click act on whichever object
' the checked option names. Several handlers are chained through programmatic selection changes:
' setting SelectedIndex raises the combo handlers, which push settings to the capture object. The
' character-generator part reads demo settings from the registry, lists configuration files, loads
' compositions and enables only the controls whose composition names exist.
Imports System
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Drawing.Point
Imports System.Windows.Forms
Imports System.Data
Imports System.Runtime.InteropServices
Imports MGLIVESOURCELib
Imports MGTIMESHIFTLib
Imports MLCHARGENLib
Imports MGCAPTURELib
Imports MLCAPTUREASFLib
Imports DVCAPTURELib

Partial Public Class Form1
	Inherits System.Windows.Forms.Form
#Region "Live Source Broadcast UI Events"
	Private Sub buttonSwitch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonSwitch.Click
		Dim status As MLCAPTUREASFLib.MG_CAPTURE_STAT
		Try
			' The stream object is asked to move output to its next target; the name argument is
			' empty, and the status comes back through the by-reference argument.
			m_objWMVSink.SwitchToNext("", status)
		Catch Error1 As Exception
			Throw
		End Try
	End Sub
	Private Sub buttonStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonStop.Click
		' The stream is stopped before it is closed, and the UI then returns to the idle state so
		' network settings can be edited and the stream started again.
		m_objWMVSink.Stop()
		m_objWMVSink.Close()
        groupBoxNetwork.Enabled = True
		labelRec.Visible = False

		labelRec.BringToFront()
		buttonStop.Enabled = False
		buttonStart.Enabled = True
		buttonSwitch.Enabled = False
	End Sub
	Private Sub buttonBitmap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonBitmap.Click
		Try
			Dim oBitmap As Bitmap
			Dim iHandle As Integer = 0

			' The frame arrives as a GDI bitmap handle packed into an Integer, taken from the odd
			' field only.
			m_objMGLiveSource.CaptureVideoFrame(iHandle, eMGCaptureFields.CAPTURE_FIELDS_ODD)

			Dim ptrBitmap As New IntPtr(iHandle)
			' Image.FromHbitmap copies the pixels into a managed Bitmap, so the GDI handle is
			' still owned here and is released with DeleteObject below once the copy is no longer
			' needed.
			oBitmap = Image.FromHbitmap(ptrBitmap)

			Dim openfile As New SaveFileDialog()
			openfile.Filter = "BMP Files (*.bmp)|*.bmp"
			openfile.DefaultExt = ".bmp"
			If openfile.ShowDialog(Me) = DialogResult.OK Then oBitmap.Save(openfile.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
			ptrBitmap = New IntPtr(iHandle)
			DeleteObject(ptrBitmap)
		Catch objException As Exception

		End Try
	End Sub
    Private Sub checkBoxProfile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxProfile.CheckedChanged

        ' Clearing the name first means the dialog opens with no earlier profile preselected.
        openFilePRX.FileName = ""

        If checkBoxProfile.Checked Then
            If openFilePRX.ShowDialog(Me) <> DialogResult.OK Then
                ' Unchecking here raises this handler again, and its Else branch enables the codec
                ' and bitrate controls; a chosen profile disables them.
                checkBoxProfile.Checked = False
            Else
                comboVidCodec.Enabled = False
                comboAudCodec.Enabled = False
                comboAudFormat.Enabled = False
                numericBitrate.Enabled = False
            End If
        Else
            comboVidCodec.Enabled = True
            comboAudCodec.Enabled = True
            comboAudFormat.Enabled = True
            numericBitrate.Enabled = True
        End If

    End Sub
    Private Sub comboFormatVid_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboFormatVid.SelectedIndexChanged
        ' The Focused test lets only user selections through; programmatic changes to the list do
        ' not open the custom-format dialog.
        If (comboFormatVid.Focused) AndAlso (comboFormatVid.SelectedIndex >= 0) Then
            If comboFormatVid.SelectedItem = "<Custom Format>" Then
                Try
                    m_objMGLiveSource.SetDevice(comboVidDevice.SelectedItem.ToString(), eMGDeviceType.mgVideoCaptureDevice)
                    Dim iIndex As Integer = 0
                    Dim aProps As New MG_AUD_PROPS
                    ' The current video format is read straight into m_formFormat.m_vidProps,
                    ' which the dialog edits in place; aProps is passed back to SetCustomFormat
                    ' exactly as read here.
                    m_objMGLiveSource.GetCurFormatProps(iIndex, m_formFormat.m_vidProps, aProps, eMGDeviceType.mgVideoCaptureDevice)
                    If m_formFormat.ShowDialog(Me) = DialogResult.OK Then
                        m_objMGLiveSource.SetCustomFormat(m_formFormat.m_vidProps, aProps, eMGDeviceType.mgVideoCaptureDevice)
                    End If
                Catch e1 As Exception
                    MessageBox.Show("Error set custom format:" & vbLf & e1.ToString, "MGLiveSource Broadcasting Demo")
                End Try
            End If
        End If

    End Sub
#End Region

#Region "Live Source Capture UI Events"
#Region "AVI Capture UI Events"
	Private Sub OptionDV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionDV.CheckedChanged
		If OptionDV.Checked AndAlso Not m_objDVCapture Is Nothing Then
			' The list order here is a contract with StartCapture, which maps SelectedIndex 0 to 5
			' onto DV encode types in this same order; reordering or inserting items changes which
			' encoder is used.
			comboVidCodecCap.Items.Clear()
			comboVidCodecCap.Items.Add("MS DVSD Codec")
			comboVidCodecCap.Items.Add("AlnoDex DVSD Codec")
			comboVidCodecCap.Items.Add("AlnoDex DVCPRO 25 Codec")
			comboVidCodecCap.Items.Add("AlnoDex DVCPRO 50 Codec")
			comboVidCodecCap.Items.Add("AlnoDex DVCPRO HD 720 (NTSC) Codec")
			comboVidCodecCap.Items.Add("AlnoDex DVCPRO HD 1080 (PAL) Codec")
			comboVidCodecCap.SelectedIndex = 0
			' DV offers a single audio choice, so the audio format list and rate box are not used
			' for this option.
			comboAudCodecCap.Items.Clear()
			comboAudCodecCap.Items.Add("LPCM")
			comboAudCodecCap.SelectedIndex = 0
			comboAudFormatCap.Enabled = False
			numericRateCap.Enabled = False
			DisableMGCaptureControls()
		End If
	End Sub
	Private Sub OptionAVI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionAVI.CheckedChanged
		' CheckedChanged fires for the option being unchecked too, so only the newly checked one
		' runs.
		If OptionAVI.Checked AndAlso Not m_objAVICapture Is Nothing Then
			m_objAVICapture.Close()
			' The capture object is closed and reinitialised against the live source before its
			' codecs are listed.
			m_objAVICapture.Init(m_objMGLiveSource, "AVI Capture")
			comboVidCodecCap.Items.Clear()
			Dim nCountVidCodec As Integer = 0
			Dim bstrCodecName As String = String.Empty
			m_objAVICapture.GetVideoCodecCount(nCountVidCodec)
			For nIndex As Integer = 0 To nCountVidCodec - 1
				m_objAVICapture.GetVideoCodecName(nIndex, bstrCodecName)
				comboVidCodecCap.Items.Add(bstrCodecName)
			Next
			If comboVidCodecCap.Items.Count > 0 Then
				comboVidCodecCap.SelectedIndex = 0
			End If
			nCountVidCodec = 0
			bstrCodecName = String.Empty
			m_objAVICapture.GetAudioCodecCount(nCountVidCodec)
			comboAudCodecCap.Items.Clear()
			For nIndex As Integer = 0 To nCountVidCodec - 1
				m_objAVICapture.GetAudioCodecName(nIndex, bstrCodecName)
				comboAudCodecCap.Items.Add(bstrCodecName)
			Next
			If comboAudCodecCap.Items.Count > 0 Then
				' Because Items.Clear leaves the index at -1, setting 0 raises
				' comboAudCodecCap_SelectedIndexChanged, which with the AVI option checked fills
				' the audio format list.
				comboAudCodecCap.SelectedIndex = 0
			End If
			comboAudFormatCap.Enabled = True
			numericRateCap.Enabled = False
			DisableMGCaptureControls()
		End If
	End Sub
#End Region
#Region "ASF Capture UI Events"
	Private Sub OptionASF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionASF.CheckedChanged
		' Unlike AVI and MG, the ASF object is not reinitialised here; StartCapture does that just
		' before starting.
		If OptionASF.Checked AndAlso Not m_objASFCapture Is Nothing Then
			comboVidCodecCap.Items.Clear()
			Dim nCountVidCodec As Integer = 0
			Dim bstrCodecName As String = String.Empty
			m_objASFCapture.GetWMVCodecCount(nCountVidCodec)
			For nIndex As Integer = 0 To nCountVidCodec - 1
				m_objASFCapture.GetWMVCodecName(nIndex, bstrCodecName)
				comboVidCodecCap.Items.Add(bstrCodecName)
			Next
			If comboVidCodecCap.Items.Count > 0 Then
				comboVidCodecCap.SelectedIndex = 0
			End If
			nCountVidCodec = 0
			bstrCodecName = String.Empty
			m_objASFCapture.GetWMACodecCount(nCountVidCodec)
			comboAudCodecCap.Items.Clear()
			For nIndex As Integer = 0 To nCountVidCodec - 1
				m_objASFCapture.GetWMACodecName(nIndex, bstrCodecName)
				comboAudCodecCap.Items.Add(bstrCodecName)
			Next
			If comboAudCodecCap.Items.Count > 0 Then
				' Selecting the first WMA codec raises comboAudCodecCap_SelectedIndexChanged,
				' which calls FillASFFormatList to populate the audio formats.
				comboAudCodecCap.SelectedIndex = 0
			End If
			comboAudFormatCap.Enabled = True
			' The bitrate box is enabled only for ASF; StartCapture multiplies its value by 1024.
			numericRateCap.Enabled = True
			DisableMGCaptureControls()
		End If
	End Sub
#End Region
#Region "MG Capture UI Events"
	Private Sub OptionMpeg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionMpeg.CheckedChanged
		If OptionMpeg.Checked AndAlso Not m_objMGCapture Is Nothing Then
			' Video and audio are switched off on the closed object before Init attaches it to the
			' live source again.
			m_objMGCapture.Close()
			m_objMGCapture.EnableVideo(0, eMGCaptureState.CAPTURE_OFF)
			m_objMGCapture.EnableAudio(0, eMGCaptureState.CAPTURE_OFF)
			m_objMGCapture.Init(m_objMGLiveSource, "MG Capture")
			Try
				comboBoxCapFormat.Items.Clear()
				Dim nCount As Integer = 0
				Dim bstrCodecName As String = ""
				Dim bstrFormatName As String = ""
				Dim bstrExt As String = ""
				m_objMGCapture.FileFormatGetCount(nCount)
				For nIndex As Integer = 0 To nCount - 1
					' Only the format name is listed. comboBoxCapFormat_SelectedIndexChanged passes
					' that same string to FileFormatSet.
					m_objMGCapture.FileFormatGetName(nIndex, bstrFormatName, bstrExt)
					comboBoxCapFormat.Items.Add(bstrFormatName)

				Next
				If comboBoxCapFormat.Items.Count <> 0 Then
					' This selection raises comboBoxCapFormat_SelectedIndexChanged, which calls
					' FileFormatSet and fills both codec lists; the code below then fills them a
					' second time.
					comboBoxCapFormat.SelectedIndex = 0
				End If

				comboAudCodecCap.Items.Clear()
				m_objMGCapture.AudioCodecGetCount(nCount)
				For nIndex As Integer = 0 To nCount - 1
					m_objMGCapture.AudioCodecGetName(nIndex, bstrCodecName)
					comboAudCodecCap.Items.Add(bstrCodecName)
				Next
				If comboAudCodecCap.Items.Count <> 0 Then
					' With the MG option checked, this selection raises
					' comboAudCodecCap_SelectedIndexChanged, which passes the codec name to
					' AudioCodecSet.
					comboAudCodecCap.SelectedIndex = 0
				End If

				comboVidCodecCap.Items.Clear()
				m_objMGCapture.VideoCodecGetCount(nCount)
				For nIndex As Integer = 0 To nCount - 1
					m_objMGCapture.VideoCodecGetName(nIndex, bstrCodecName)
					comboVidCodecCap.Items.Add(bstrCodecName)
				Next
				If comboVidCodecCap.Items.Count <> 0 Then
					comboVidCodecCap.SelectedIndex = 0
				End If

				comboAudFormatCap.Enabled = False
				numericRateCap.Enabled = False
				' Any exception in the listing above is swallowed, so the lists can stay partly
				' filled.
				EnableMGCaptureControls()
			Catch objException As Exception
			End Try
		End If
	End Sub
	Private Sub comboBoxCapFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBoxCapFormat.SelectedIndexChanged
		Try
			Dim nCount As Integer = 0
			Dim bstrCodecName As String = ""
			' Setting the file format first means the codec counts read below are those the chosen
			' format offers.
			m_objMGCapture.FileFormatSet(comboBoxCapFormat.SelectedItem.ToString())

			comboAudCodecCap.Items.Clear()
			m_objMGCapture.AudioCodecGetCount(nCount)
			For nIndex As Integer = 0 To nCount - 1
				m_objMGCapture.AudioCodecGetName(nIndex, bstrCodecName)
				comboAudCodecCap.Items.Add(bstrCodecName)
			Next
			If comboAudCodecCap.Items.Count <> 0 Then
				comboAudCodecCap.SelectedIndex = 0
			End If

			comboVidCodecCap.Items.Clear()
			m_objMGCapture.VideoCodecGetCount(nCount)
			For nIndex As Integer = 0 To nCount - 1
				m_objMGCapture.VideoCodecGetName(nIndex, bstrCodecName)
				comboVidCodecCap.Items.Add(bstrCodecName)
			Next
			If comboVidCodecCap.Items.Count <> 0 Then
				comboVidCodecCap.SelectedIndex = 0
			End If
		Catch e1 As Exception
			MessageBox.Show("Can't select this format:" & vbLf & e1.ToString, "MGLiveSource Broadcasting Demo")
		End Try
	End Sub
#End Region
	Private Sub FillASFFormatList()
		Dim nFormatCount As Integer = 0
		Dim nAudioCodecIndex As Integer = 0
		Dim bstrFormatName As String = String.Empty
		comboAudFormatCap.Items.Clear()
		Dim oProps As New ASF_PROPS()
		' The combo index is used as the codec index for the WMA format queries, so the combo must
		' list codecs in the order GetWMACodecName returned them.
		nAudioCodecIndex = comboAudCodecCap.SelectedIndex
		' Props are written twice: first a newly constructed ASF_PROPS, then the same object with
		' only the audio codec name set.
		m_objASFCapture.SetASFProps(oProps)
		oProps.bsAudioCodecName = comboAudCodecCap.Text
		m_objASFCapture.SetASFProps(oProps)
		m_objASFCapture.GetWMAFormatCount(nAudioCodecIndex, nFormatCount)
		For nIndex As Integer = 0 To nFormatCount - 1
			m_objASFCapture.GetWMAFormatName(nAudioCodecIndex, nIndex, bstrFormatName)
			comboAudFormatCap.Items.Add(bstrFormatName)
		Next
		If comboAudFormatCap.Items.Count > 0 Then
			comboAudFormatCap.SelectedIndex = 0
		End If
	End Sub
	Private Sub FillAVIFormatList()
		Dim nFormatCount As Integer = 0
		Dim bstrFormatName As String = String.Empty
		comboAudFormatCap.Items.Clear()
		' The "<Uncompressed>" entry is sent as an empty codec name, the same mapping StartCapture
		' uses.
		If comboAudCodecCap.Text = "<Uncompressed>" Then
			m_objAVICapture.SetAudioCodec("")
		Else
			m_objAVICapture.SetAudioCodec(comboAudCodecCap.Text)
		End If
		Try
			' If the count query throws, nFormatCount stays 0 and the format list is left empty.
			m_objAVICapture.GetAudioFormatCount(nFormatCount)
		Catch objException As Exception
		End Try
		For nIndex As Integer = 0 To nFormatCount - 1
			m_objAVICapture.GetAudioFormatName(nIndex, bstrFormatName)
			comboAudFormatCap.Items.Add(bstrFormatName)
		Next
		If comboAudFormatCap.Items.Count > 0 Then
			comboAudFormatCap.SelectedIndex = 0
		End If
	End Sub
	''' <summary>
	''' One combo serves every capture option, so the checked option decides what a codec selection
	''' does; with the DV option checked nothing happens.
	''' </summary>
	Private Sub comboAudCodecCap_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboAudCodecCap.SelectedIndexChanged
		If OptionASF.Checked Then
			FillASFFormatList()
		ElseIf OptionMpeg.Checked Then
			m_objMGCapture.AudioCodecSet(comboAudCodecCap.SelectedItem.ToString())
		ElseIf OptionAVI.Checked Then
			FillAVIFormatList()
		End If
	End Sub
	Private Sub buttonStartCap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonStartCap.Click
		Dim saveFile As New SaveFileDialog()
		If OptionASF.Checked Then
			saveFile.DefaultExt = ".asf"
			saveFile.Filter = "Windows Media Files (*.asf, *.wmv)|*.asf;*.wmv|All Files|*.*"
		ElseIf OptionMpeg.Checked Then
			Dim bsFileExt As String
			Dim bsName As String
			' The MG filter is built from the object's own properties: a name "N" and extension
			' ".x" give the filter "N|*.x|All Files|*.*", and the extension also becomes the
			' default.
			m_objMGCapture.GetProperties("name", bsName)
			m_objMGCapture.GetProperties("file-ext", bsFileExt)
			saveFile.Filter = bsName & "|*" & bsFileExt & "|All Files|*.*"
			saveFile.DefaultExt = bsFileExt
		Else
			saveFile.DefaultExt = ".avi"
			saveFile.Filter = "AVI Files (*.avi)|*.avi|All Files|*.*"
		End If
		If saveFile.ShowDialog(Me) = DialogResult.OK Then
			StartCapture(saveFile.FileName)
		End If

	End Sub
	Private Sub StartCapture(ByVal fileName As String)
		Try

			' DV, ASF and AVI are each closed and reinitialised on every start, while the MG
			' object keeps the setup made by OptionMpeg_CheckedChanged and the combo handlers.
			If OptionDV.Checked Then
				m_objDVCapture.Close()
				m_objDVCapture.Init(m_objMGLiveSource, "DV Capture")
				' SelectedIndex follows the list filled in OptionDV_CheckedChanged; an index
				' outside 0 to 5 sets no encode type.
				If comboVidCodecCap.SelectedIndex = 0 Then
					m_objDVCapture.SetDVEncodeType(eDVEncodeType.DVCAPTURELib_DV_ENCODE_TYPE_MS_DVSD, 0)
				ElseIf comboVidCodecCap.SelectedIndex = 1 Then
					m_objDVCapture.SetDVEncodeType(eDVEncodeType.DVCAPTURELib_DV_ENCODE_TYPE_ML_DVSD, 0)

				ElseIf comboVidCodecCap.SelectedIndex = 2 Then
					m_objDVCapture.SetDVEncodeType(eDVEncodeType.DVCAPTURELib_DV_ENCODE_TYPE_ML_DV25, 0)
				ElseIf comboVidCodecCap.SelectedIndex = 3 Then
					m_objDVCapture.SetDVEncodeType(eDVEncodeType.DVCAPTURELib_DV_ENCODE_TYPE_ML_DV50, 0)
				ElseIf comboVidCodecCap.SelectedIndex = 4 Then
					m_objDVCapture.SetDVEncodeType(eDVEncodeType.DVCAPTURELib_DV_ENCODE_TYPE_ML_DVHD720NTSC, 0)
				ElseIf comboVidCodecCap.SelectedIndex = 5 Then
					m_objDVCapture.SetDVEncodeType(eDVEncodeType.DVCAPTURELib_DV_ENCODE_TYPE_ML_DVHD1080PAL, 0)
				End If
				m_objDVCapture.SetFileName(fileName, 0)
				m_objDVCapture.Start(0)
			ElseIf OptionASF.Checked Then
				m_objASFCapture.Close()
				m_objASFCapture.Init(m_objMGLiveSource, "ASF Capture")
				Dim prop As New ASF_PROPS()
				' Current props are read first so that fields not overwritten below keep their
				' values.
				m_objASFCapture.GetASFProps(prop)
				prop.bsVideoCodecName = comboVidCodecCap.Text
				prop.bsAudioCodecName = comboAudCodecCap.Text
				prop.bsAudioFormat = comboAudFormatCap.Text
				' Fix drops any fraction before the multiply: a value of 500 gives a bitrate of
				' 512000.
				prop.nBitrate = CInt(Fix(numericRateCap.Value)) * 1024
				m_objASFCapture.SetASFProps(prop)
				m_objASFCapture.SetFileName(fileName, 0)
				m_objASFCapture.Start(0)
			ElseIf OptionMpeg.Checked Then
				m_objMGCapture.SetFileName(fileName, 0)
				m_objMGCapture.Start(0)
			Else
				m_objAVICapture.Close()
				m_objAVICapture.Init(m_objMGLiveSource, "AVI Capture")
				m_objAVICapture.SetVideoCodec(comboVidCodecCap.Text)
				m_objAVICapture.SetAudioCodec(IIf(comboAudCodecCap.Text = "<Uncompressed>", "", comboAudCodecCap.Text))
				' The audio format is sent by its position in the list FillAVIFormatList built,
				' not by name; an empty list gives -1.
				m_objAVICapture.SetAudioFormat(comboAudFormatCap.SelectedIndex)
				m_objAVICapture.SetFileName(fileName, 0)
				m_objAVICapture.Start(0)
			End If
			' Buttons change only after the start calls return without throwing; on failure the
			' message box is shown and the UI stays idle.
			buttonStartCap.Enabled = False
			buttonStopCap.Enabled = True
			buttonSwitchCap.Enabled = True
			labelCapturing.Visible = True
		Catch objException As Exception
			MessageBox.Show("Failed to start capturing:" & vbLf & objException.ToString, "MGLiveSource Broadcasting Demo")
		End Try
	End Sub

	Private Sub buttonStopCap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonStopCap.Click
		StopCapturing()
	End Sub
	''' <summary>
	''' The object that is stopped is chosen from the currently checked option, so stopping reaches
	''' the capture that was started only if the option is unchanged since StartCapture.
	''' </summary>
	Private Sub StopCapturing()
		buttonStartCap.Enabled = True
		buttonStopCap.Enabled = False
		buttonSwitchCap.Enabled = False
		labelCapturing.Visible = False
		If OptionDV.Checked Then
			m_objDVCapture.Stop()
		ElseIf OptionASF.Checked Then
			m_objASFCapture.Stop()
		ElseIf OptionMpeg.Checked Then
			m_objMGCapture.Stop()
		Else
			m_objAVICapture.Stop()
		End If
	End Sub
	Private Sub buttonSwitchCap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonSwitchCap.Click
		' Each capture library has its own MG_CAPTURE_STAT type, so the status variable is
		' declared per branch; the final Else handles the MG option.
		If OptionASF.Checked Then
			Dim status As MLCAPTUREASFLib.MG_CAPTURE_STAT
			m_objASFCapture.SwitchToNext("", status)
		ElseIf OptionAVI.Checked Then
			Dim status As AVICAPTURELib.MG_CAPTURE_STAT
			m_objAVICapture.SwitchToNext("", status)
		ElseIf OptionDV.Checked Then
			Dim status As DVCAPTURELib.MG_CAPTURE_STAT
			m_objDVCapture.SwitchToNext("", status)
		Else
			Dim status As MGCAPTURELib.MG_CAPTURE_STAT
			m_objMGCapture.SwitchToNext("", status)
		End If
    End Sub
#End Region

#Region "Live Source Common UI Events"
	Private Sub checkBoxAudio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxAudio.CheckedChanged
		Try
			' IIf yields 1 or 0 for the checked state; any error from the source is ignored.
			m_objMGLiveSource.EnableAudio(0, IIf(checkBoxAudio.Checked, 1, 0))
		Catch objException As Exception
		End Try
    End Sub
    Private Sub trackBarLeft_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trackBarLeft.Scroll
        Try
            ' The first argument picks the channel: 0 for the left slider here, 1 for the right
            ' one below.
            m_objMGLiveSource.SetAudioGain(0, trackBarLeft.Value, 0)
        Catch objException As Exception
        End Try
    End Sub

    Private Sub trackBarRight_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trackBarRight.Scroll
        Try
            m_objMGLiveSource.SetAudioGain(1, trackBarRight.Value, 0)
        Catch objException As Exception
        End Try
    End Sub

#End Region

#Region "Live Source Commom Functions"
    Private Sub timerVU_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerVU.Tick
        Try
            Dim fAudLevelLeft As Double = 0.0
            Dim fAudLevelRight As Double = 0.0
            m_objMGLiveSource.GetAudioLevel(0, fAudLevelLeft)
            m_objMGLiveSource.GetAudioLevel(1, fAudLevelRight)
            ' Levels are floored at -60 so the bar width is never negative: width = Fix((level +
            ' 60) * 4), so -30 gives 120 pixels, 0 gives 240 and -45.7 gives Fix(57.2) = 57.
            fAudLevelLeft = IIf((fAudLevelLeft > -60), fAudLevelLeft, -60)
            fAudLevelRight = IIf((fAudLevelRight > -60), fAudLevelRight, -60)
            labelLevelLeft.Width = Fix((fAudLevelLeft + 60) * 4)
            labelLevelRight.Width = Fix((fAudLevelRight + 60) * 4)
        Catch objException As Exception
        End Try

    End Sub
#End Region

#Region "CG MLCharGen UI Events"

    Private Sub buttonCG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCG.Click

        If m_objMLCharGen Is Nothing Then
            Exit Sub
        End If

        ' The form switches between two widths: when it reaches past panelTemplate's right edge it
        ' is resized to end 10 pixels past panelPreview, otherwise to end 10 pixels past
        ' panelTemplate, and the arrow text on the button is turned to match.
        If Me.Width > (panelTemplate.Location.X + panelTemplate.Width) Then
            Me.Width = panelPreview.Location.X + panelPreview.Width + 10
            Dim szButtonText As String
            szButtonText = buttonCG.Text
            szButtonText = szButtonText.Replace("<<", ">>")
            buttonCG.Text = szButtonText

        Else
            Me.Width = panelTemplate.Location.X + panelTemplate.Width + 10
            Dim szButtonText As String
            szButtonText = buttonCG.Text
            szButtonText = szButtonText.Replace(">>", "<<")
            buttonCG.Text = szButtonText
        End If

        Dim ptLocation As Point
        ptLocation = buttonCG.Location
        ' The button is pinned 10 pixels inside the new right edge so it moves with the resize.
        ptLocation.X = Me.Width - 10 - buttonCG.Width
        buttonCG.Location = ptLocation
    End Sub


#End Region

#Region "CG Functions"
    Private Sub FillFileLists(ByVal _sPath As String)

        comboBoxCGDemoFile.Items.Clear()
        Dim objDir As New System.IO.DirectoryInfo(_sPath)
        Dim objFiles() As System.IO.FileInfo
        Dim nIndex As Integer = 0
        objFiles = objDir.GetFiles("*.ml-cgc")
        For Each objFile As System.IO.FileInfo In objFiles
            ' IndexOf is case-sensitive here, so only names containing "Demo" with that exact case
            ' are skipped.
            If objFile.Name.IndexOf("Demo") >= 0 Then
                Continue For
            End If

            comboBoxCGDemoFile.Items.Add(objFile.Name)
        Next
        ' "<Browse>" is always the last item; buttonCGLoad_Click treats the last index as the
        ' browse entry and every other index as a file name inside m_sDemoPath.
        comboBoxCGDemoFile.Items.Add("<Browse>")

        ' Because "<Browse>" was just added, this test always passes, and m_sDemoPath is set on
        ' every call.
        If comboBoxCGDemoFile.Items.Count > 0 Then
            comboBoxCGDemoFile.SelectedIndex = 0
            m_sDemoPath = _sPath
        End If
    End Sub
    Private Sub UpdateDemoMode()
        ' Registry.GetValue returns Nothing when the key is missing and the default 0 when only
        ' the value is missing; If(..., 0) turns Nothing into 0 as well.
        Dim nValue As Integer = Fix(If(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\AlnoDex\MLCharGen", "DemoMode", 0), 0))
        checkBoxCGDemo.Checked = IIf(Fix(nValue) > 0, True, False)

        Dim sPath As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\AlnoDex\MLCharGen", "DemoPath", "")
        ' An empty or missing DemoPath leaves the file list as it was, so panelTemplate stays
        ' disabled unless the list already had entries.
        If sPath <> "" Then
            FillFileLists(sPath)
        End If
        If (Not checkBoxCGDemo.Checked) AndAlso (comboBoxCGDemoFile.Items.Count > 0) Then
            panelTemplate.Enabled = True
        Else
            panelTemplate.Enabled = False
        End If
        buttonCGConfig.Enabled = Not checkBoxCGDemo.Checked
        buttonCGShowPP.Enabled = Not checkBoxCGDemo.Checked
    End Sub
    Private Sub UpdateCheckState()
        ' The logo handler does not use its arguments, which is why it can be called with Nothing.
        checkBoxCGLogo_CheckedChanged(Nothing, Nothing)
        checkBoxCGTitle_CheckedChanged(Nothing, Nothing)
        checkBoxCGStocks_CheckedChanged(Nothing, Nothing)
        checkBoxCGNews_CheckedChanged(Nothing, Nothing)
    End Sub
    Private Sub UpdateCompositions()
        Try
            ' All five controls start disabled and are enabled only for exact composition names
            ' found below; if enumeration throws, those enabled so far stay enabled.
            checkBoxCGLogo.Enabled = False
            checkBoxCGTitle.Enabled = False
            checkBoxCGStocks.Enabled = False
            checkBoxCGNews.Enabled = False
            buttonCGShowBanner.Enabled = False
            Dim nCount As Integer = 0
            Dim sName As String = ""
            Dim sDescription As String = ""

            m_objMLCharGen.CompositionsGetCount(nCount)
            For nIndex As Integer = 0 To nCount - 1
                m_objMLCharGen.CompositionsGetByIndex(nIndex, sName, sDescription)
                If sName = "logo" Then
                    checkBoxCGLogo.Enabled = True
                End If
                If sName = "title" Then
                    checkBoxCGTitle.Enabled = True
                End If
                If sName = "news" Then
                    checkBoxCGNews.Enabled = True
                End If
                If sName = "stocks-n-weather" Then
                    checkBoxCGStocks.Enabled = True
                End If
                If sName = "banner" Then
                    buttonCGShowBanner.Enabled = True
                End If
            Next

        Catch objException As Exception

        End Try
    End Sub
    Private Sub buttonCGShowPP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGShowPP.Click
        Try
            ' The form's window handle is passed as a 32-bit integer, to be used as the owner of
            ' the properties page.
            m_objMLCharGen.ShowPropertiesPage(Me.Handle.ToInt32())
        Catch objException As Exception

        End Try

    End Sub
    Private Sub checkBoxCGDemo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxCGDemo.CheckedChanged
        ' Focused limits this to user clicks, so setting Checked from UpdateDemoMode does not
        ' rewrite the registry or show the message.
        If checkBoxCGDemo.Focused Then
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\AlnoDex\MLCharGen", "DemoMode", IIf(checkBoxCGDemo.Checked, 1, 0))
            If (Not checkBoxCGDemo.Checked) AndAlso (comboBoxCGDemoFile.Items.Count > 0) Then
                panelTemplate.Enabled = True
            Else
                panelTemplate.Enabled = False
            End If
            buttonCGConfig.Enabled = Not checkBoxCGDemo.Checked
            buttonCGShowPP.Enabled = Not checkBoxCGDemo.Checked
            MessageBox.Show("You need restart sample for changes to have effects", "AlnoDex Live Source Demo")
        End If
    End Sub

    Private Sub buttonCGLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGLoad.Click
        Dim sFile As String = ""
        ' Any index except the last names a file in m_sDemoPath; the last is "<Browse>" and opens
        ' a dialog whose filter also accepts .ml-cgs files.
        If comboBoxCGDemoFile.SelectedIndex <> (comboBoxCGDemoFile.Items.Count - 1) Then
            sFile = m_sDemoPath & "\" & comboBoxCGDemoFile.SelectedItem
        Else
            Dim openfile As New OpenFileDialog()
            openfile.Filter = "AlnoDex CG Config File (*.ml-cgc)|*.ml-cgc;*.ml-cgs"
            If openfile.ShowDialog(Me) = DialogResult.OK Then
                sFile = openfile.FileName
            End If
        End If
        If sFile <> "" Then
            Try
                m_objMLCharGen.CompositionsLoadAll(sFile, 0)
                ' After loading, the composition controls are re-enabled by name, each checkbox's
                ' current state is applied to the new compositions, and the lists on m_formCG are
                ' refreshed.
                UpdateCompositions()
                checkBoxCGLogo_CheckedChanged(sender, e)
                checkBoxCGTitle_CheckedChanged(sender, e)
                checkBoxCGStocks_CheckedChanged(sender, e)
                checkBoxCGNews_CheckedChanged(sender, e)
                m_formCG.UpdateList()
                m_formCG.UpdateCompositionsList()
            Catch objException As Exception
                MessageBox.Show("Error load configuration file:" & objException.ToString, "AlnoDex CG Demo")
            End Try
        End If
    End Sub
    Private Sub checkBoxCGLogo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxCGLogo.CheckedChanged
        Try
            Dim dEnterTime As Double = Convert.ToDouble(numericEnterTime.Value)
            If Not checkBoxCGLogo.Checked Then
                ' The sign of the third argument carries the checked state: an enter time of 1.5
                ' is passed as 1.5 when checked and -1.5 when unchecked, while the last argument
                ' is always the positive value.
                dEnterTime = dEnterTime * -1
            End If
            m_objMLCharGen.CompositionsDisplay("logo", "", dEnterTime, 0.0, Convert.ToDouble(numericEnterTime.Value))
        Catch objException As Exception
            ' A failed display disables the checkbox, so a configuration without a "logo"
            ' composition leaves it unusable until UpdateCompositions runs again.
            checkBoxCGLogo.Enabled = False
        End Try
    End Sub
#End Region

End Class

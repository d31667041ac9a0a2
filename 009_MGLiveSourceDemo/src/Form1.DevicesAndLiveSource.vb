' Builds and runs a live capture and streaming form around two shared objects: m_objMGLiveSource,
' which owns the capture devices, and m_objWMVSink, which is initialized on top of it. FillDevices
' and the Update methods copy device, input line and format lists from the live source into combo
' boxes, in the source's own enumeration order, so combo indices can be passed back unchanged.
' buttonInit_Click sends every selection back to the source and calls InitLiveSource, which starts
' the source, locks the device controls and calls InitASFCapture to fill the sink's codec lists.
' buttonStart_Click then reconfigures and starts the sink. CloseDevice undoes this state, and the
' sink is always stopped before the live source is closed.
Imports MGLIVESOURCELib
Imports MLCAPTUREASFLib

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' STAThread puts the UI thread in a single-threaded apartment, which Windows Forms needs for
    ''' dialogs and controls.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        Application.DoEvents()
        Application.Run(New Form1())
    End Sub

    ''' <summary>
    ''' Reports only the sample time and byte count and ignores the sample pointer. For example,
    ''' dblTime 1.23456 and cbSampleData 4096 show "Audio grabber: 1.235 Size: 4096".
    ''' </summary>
    Private Sub m_objAudGrabber_OnSampleData(ByVal dblTime As Double, ByVal lMediaTime As Int32, ByVal nFlags As Int32, ByVal cbSampleData As Int32, ByVal pbSampleData As Int32)
        labelAudGrabber.Text = "Audio grabber: " & String.Format("{0:0.000}", dblTime) & " Size: " & cbSampleData
    End Sub

    ''' <summary>
    ''' Also shows lMediaTime after the slash, with the same three-decimal format, so an integer
    ''' value of 25 appears as "25.000".
    ''' </summary>
    Private Sub m_objVidGrabber_OnSampleData(ByVal dblTime As Double, ByVal lMediaTime As Int32, ByVal nFlags As Int32, ByVal cbSampleData As Int32, ByVal pbSampleData As Int32)
        labelVidGrabber.Text = "Video grabber: " & String.Format("{0:0.000}", dblTime) & "/" & String.Format("{0:0.000}", lMediaTime) & " Size: " & cbSampleData
    End Sub

    ''' <summary>
    ''' The sink is stopped and closed before the live source, and each is in its own Try. A sink
    ''' error therefore cannot stop the live source from being released.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            m_objWMVSink.Stop()
            m_objWMVSink.Close()
        Catch ex As Exception
        End Try

        Try
            m_objMGLiveSource.Stop()
            m_objMGLiveSource.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each of the four device lists follows the same pattern: enumerate, then select the device
    ''' the live source currently reports. If it is not in the list, the first entry is chosen for
    ''' video and primary audio, and the last entry for the second and third audio devices. Setting
    ''' SelectedIndex on the video or primary audio combo raises its SelectedIndexChanged handler,
    ''' which calls SetDevice and refreshes the inputs and formats.
    ''' </summary>
    Private Sub FillDevices()
        comboVidDevice.Items.Clear()
        Dim nCount As Integer = 0
        Try
            ' If a call fails partway through the loop, the names already added are kept. The
            ' emptiness check that follows tests the combo, not nCount.
            m_objMGLiveSource.GetAvailableDeviceCount(nCount, eMGDeviceType.mgVideoCaptureDevice)
            For _sc As Integer = 0 To nCount - 1
                Dim bsDevice As String
                m_objMGLiveSource.GetDeviceName(_sc, bsDevice, eMGDeviceType.mgVideoCaptureDevice)
                comboVidDevice.Items.Add(bsDevice)
            Next
        Catch ex As Exception
        End Try
        If comboVidDevice.Items.Count = 0 Then
            MessageBox.Show("No video capture device available", "MGLiveSource Broadcasting Demo")
        Else
             Dim bsDevice As String
             ' This GetDevice call is outside any Try, so an error here reaches the caller.
             ' buttonLoad_Click swallows such errors.
             m_objMGLiveSource.GetDevice(bsDevice, eMGDeviceType.mgVideoCaptureDevice)
             ' IndexOf compares the strings exactly, so a name that differs only in case does not
             ' match and the fallback is used.
             Dim nDev As Integer = comboVidDevice.Items.IndexOf(bsDevice)
             If nDev >= 0 Then
                comboVidDevice.SelectedIndex = nDev
            Else
                comboVidDevice.SelectedIndex = 0
            End If
        End If

        comboAudDevice.Items.Clear()
        nCount = 0
        Try
            m_objMGLiveSource.GetAvailableDeviceCount(nCount, eMGDeviceType.mgAudioCaptureDevice)
            For _sc As Integer = 0 To nCount - 1
                Dim bsDevice As String
                m_objMGLiveSource.GetDeviceName(_sc, bsDevice, eMGDeviceType.mgAudioCaptureDevice)
                comboAudDevice.Items.Add(bsDevice)
            Next
        Catch ex As Exception
        End Try
        If comboAudDevice.Items.Count = 0 Then
            MessageBox.Show("No audio capture device available", "MGLiveSource Broadcasting Demo")
        Else
            Dim bsDevice As String
            m_objMGLiveSource.GetDevice(bsDevice, eMGDeviceType.mgAudioCaptureDevice)
            Dim nDev As Integer = comboAudDevice.Items.IndexOf(bsDevice)
            If nDev >= 0 Then
                comboAudDevice.SelectedIndex = nDev
            Else
                comboAudDevice.SelectedIndex = 0
            End If
        End If

        'second audio source
        comboAudDevice2.Items.Clear()
        nCount = 0
        Try
            ' No message is shown when no second audio device exists. The combo is then left with
            ' SelectedIndex -1, and buttonInit_Click skips this device.
            m_objMGLiveSource.GetAvailableDeviceCount(nCount, eMGDeviceType.mgAudioCaptureDevice2)
            For _sc As Integer = 0 To nCount - 1
                Dim bsDevice As String
                m_objMGLiveSource.GetDeviceName(_sc, bsDevice, eMGDeviceType.mgAudioCaptureDevice2)
                comboAudDevice2.Items.Add(bsDevice)
            Next
        Catch ex As Exception
        End Try
        If comboAudDevice2.Items.Count > 0 Then
            Dim bsDevice As String
            m_objMGLiveSource.GetDevice(bsDevice, eMGDeviceType.mgAudioCaptureDevice2)
            Dim nDev As Integer = comboAudDevice2.Items.IndexOf(bsDevice)
            If nDev >= 0 Then
                comboAudDevice2.SelectedIndex = nDev
            Else
                ' An unmatched second audio device selects the last entry, whereas the primary
                ' audio device falls back to the first.
                comboAudDevice2.SelectedIndex = comboAudDevice2.Items.Count - 1
            End If
        End If
        'third audio source
        comboAudDevice3.Items.Clear()
        nCount = 0
        Try
            m_objMGLiveSource.GetAvailableDeviceCount(nCount, eMGDeviceType.mgAudioCaptureDevice3)
            For _sc As Integer = 0 To nCount - 1
                Dim bsDevice As String
                m_objMGLiveSource.GetDeviceName(_sc, bsDevice, eMGDeviceType.mgAudioCaptureDevice3)
                comboAudDevice3.Items.Add(bsDevice)
            Next
        Catch ex As Exception
        End Try
        If comboAudDevice3.Items.Count > 0 Then
            Dim bsDevice As String
            m_objMGLiveSource.GetDevice(bsDevice, eMGDeviceType.mgAudioCaptureDevice3)
            Dim nDev As Integer = comboAudDevice3.Items.IndexOf(bsDevice)
            If nDev >= 0 Then
                comboAudDevice3.SelectedIndex = nDev
            Else
                ' As for the second device, an unmatched third audio device selects the last entry.
                comboAudDevice3.SelectedIndex = comboAudDevice3.Items.Count - 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Lists the input lines of the current video device. The combo stays disabled while it is
    ''' rebuilt and is re-enabled only when lines exist. Setting SelectedIndex from GetLine raises
    ''' comboInput_SelectedIndexChanged, which sends the same index back through SetLine.
    ''' </summary>
    Private Sub UpdateInputs()
        comboInput.Enabled = False
        comboInput.Items.Clear()
        Dim nCount As Integer = 0
        Try
            m_objMGLiveSource.GetLinesCount(nCount, eMGDeviceType.mgVideoCaptureDevice)
            For _sc As Integer = 0 To nCount - 1
                Dim bsLine As String
                m_objMGLiveSource.GetLineName(_sc, bsLine, eMGDeviceType.mgVideoCaptureDevice)
                comboInput.Items.Add(bsLine)
            Next
        Catch ex As Exception
        End Try
        If comboInput.Items.Count > 0 Then
            comboInput.Enabled = True
            Dim nIndex As Integer = 0
            Try
                ' If GetLine fails, the combo is left enabled but with nothing selected.
                m_objMGLiveSource.GetLine(nIndex, eMGDeviceType.mgVideoCaptureDevice)
                comboInput.SelectedIndex = nIndex
            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the video format list for the selected device. GetFormat returning -1 means the
    ''' active format is not one of the enumerated formats, so the custom entry is selected. For
    ''' example, with three device formats the items are 0 to 2 plus the custom entry at 3, and -1
    ''' selects index 3.
    ''' </summary>
    Private Sub UpdateVidFormats()

        comboFormatVid.Enabled = False
        comboFormatVid.Items.Clear()
        Dim nCount As Integer = 0
        Try
            nCount = 0
            m_objMGLiveSource.GetFormatCount(nCount, eMGDeviceType.mgVideoCaptureDevice)
            For _sc As Integer = 0 To nCount - 1
                Dim bsFormat As String
                m_objMGLiveSource.GetFormatName(_sc, bsFormat, eMGDeviceType.mgVideoCaptureDevice)
                comboFormatVid.Items.Add(bsFormat)
            Next
        Catch ex As Exception
        End Try
        If comboFormatVid.Items.Count > 0 Then
            ' The custom entry is added only when the device reports at least one format, and
            ' always last, so every other index still equals the device's own format index.
            ' SetFormat in InitLiveSource and the SelectedIndex below rely on that.
            comboFormatVid.Items.Add("<Custom Format>")
            comboFormatVid.Enabled = True
            Dim nFormat As Integer = 0
            Dim bsName As String
            ' Unlike the audio version, this GetFormat call is not wrapped in its own Try, so an
            ' error here reaches the caller.
            m_objMGLiveSource.GetFormat(nFormat, bsName, eMGDeviceType.mgVideoCaptureDevice)
            If nFormat <> -1 Then
                comboFormatVid.SelectedIndex = nFormat
            Else
                comboFormatVid.SelectedIndex = comboFormatVid.Items.Count - 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Audio formats get no custom entry. bsName starts as "" and nFormat as 0, so if GetFormat
    ''' throws, the first format is selected.
    ''' </summary>
    Private Sub UpdateAudFormats()

        comboFormatAud.Enabled = False
        comboFormatAud.Items.Clear()
        Dim nCount As Integer = 0
        Try
            nCount = 0
            m_objMGLiveSource.GetFormatCount(nCount, eMGDeviceType.mgAudioCaptureDevice)
            For _sc As Integer = 0 To nCount - 1
                Dim bsFormat As String
                m_objMGLiveSource.GetFormatName(_sc, bsFormat, eMGDeviceType.mgAudioCaptureDevice)
                comboFormatAud.Items.Add(bsFormat)
            Next
        Catch ex As Exception
        End Try
        If comboFormatAud.Items.Count > 0 Then
            comboFormatAud.Enabled = True
            Dim nFormat As Integer = 0
            Dim bsName As String = ""
            Try
                m_objMGLiveSource.GetFormat(nFormat, bsName, eMGDeviceType.mgAudioCaptureDevice)
            Catch ex As Exception
            End Try
            If nFormat <> -1 Then
                comboFormatAud.SelectedIndex = nFormat
            Else
                ' When the active audio format is not in the list, the name reported by the device
                ' is written into the combo text.
                comboFormatAud.Text = bsName
            End If
        End If

    End Sub

    ''' <summary>
    ''' If SetDevice fails, for example because SelectedItem is Nothing, the combo is moved back to
    ''' the device the live source still reports. Moving it to a different index raises this handler
    ''' again. If that lookup also fails, the first entry is used. Inputs and formats are refreshed
    ''' in every case, so they always describe the device the source actually holds.
    ''' </summary>
    Private Sub comboVidDevice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboVidDevice.SelectedIndexChanged
        Try
            m_objMGLiveSource.SetDevice(comboVidDevice.SelectedItem.ToString(), eMGDeviceType.mgVideoCaptureDevice)
        Catch ex As Exception
            Try
                Dim bsVDev As String
                m_objMGLiveSource.GetDevice(bsVDev, eMGDeviceType.mgVideoCaptureDevice)
                Dim nID As Integer = comboVidDevice.FindStringExact(bsVDev)
                If nID >= 0 Then
                    comboVidDevice.SelectedIndex = nID
                End If
            Catch ex2 As Exception
                If comboVidDevice.Items.Count > 0 Then comboVidDevice.SelectedIndex = 0
            End Try
        End Try
        UpdateInputs()
        UpdateVidFormats()
    End Sub

    ''' <summary>
    ''' Same recovery as for video, but only the audio format list depends on this device, so only
    ''' UpdateAudFormats runs.
    ''' </summary>
    Private Sub comboAudDevice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboAudDevice.SelectedIndexChanged
        Try
            m_objMGLiveSource.SetDevice(comboAudDevice.SelectedItem.ToString(), eMGDeviceType.mgAudioCaptureDevice)
        Catch ex As Exception
            Try
                Dim bsVDev As String
                m_objMGLiveSource.GetDevice(bsVDev, eMGDeviceType.mgAudioCaptureDevice)
                Dim nID As Integer = comboAudDevice.FindStringExact(bsVDev)
                If nID >= 0 Then
                    comboAudDevice.SelectedIndex = nID
                End If
            Catch ex2 As Exception
                comboAudDevice.SelectedIndex = 0
            End Try
        End Try
        UpdateAudFormats()
    End Sub

    ''' <summary>
    ''' If the source rejects the line, the list is rebuilt from the source, which reselects the
    ''' line still in effect.
    ''' </summary>
    Private Sub comboInput_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboInput.SelectedIndexChanged
        Try
            m_objMGLiveSource.SetLine(comboInput.SelectedIndex, eMGDeviceType.mgVideoCaptureDevice)
        Catch ex As Exception
            UpdateInputs()
        End Try
    End Sub

    ''' <summary>
    ''' CloseDevice runs first so the source is closed before being reconfigured. Settings are
    ''' applied in this order: video device, video format, input line, then primary, second and
    ''' third audio devices, and finally InitLiveSource.
    ''' </summary>
    Private Sub buttonInit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonInit.Click
        CloseDevice()
        Try
            m_objMGLiveSource.SetDevice(comboVidDevice.SelectedItem.ToString(), eMGDeviceType.mgVideoCaptureDevice)
            If comboFormatVid.Items.Count > 0 Then
                If comboFormatVid.SelectedItem = "<Custom Format>" Then
                    ' A custom format sends the video properties held by m_formFormat together
                    ' with a newly created, unfilled audio property structure.
                    Dim maudf As New MG_AUD_PROPS
                    m_objMGLiveSource.SetCustomFormat(m_formFormat.m_vidProps, maudf, eMGDeviceType.mgVideoCaptureDevice)
                Else
                    m_objMGLiveSource.SetFormat(comboFormatVid.SelectedIndex, eMGDeviceType.mgVideoCaptureDevice)
                End If
            End If
            If comboInput.Items.Count > 0 Then
                m_objMGLiveSource.SetLine(comboInput.SelectedIndex, eMGDeviceType.mgVideoCaptureDevice)
            End If
        Catch ex As Exception
            ' A video device failure aborts initialization, and so does a primary audio failure
            ' (below). Failures of the second and third audio devices are only
            ' reported, and initialization continues.
            MessageBox.Show("Error select '" & comboVidDevice.Text & "' video device:" & vbLf & ex.ToString, "MGLiveSource Broadcasting Demo")
            Exit Sub
        End Try

        Try
            ' With no primary audio selection, this step does nothing. The format index is sent
            ' only when the device listed formats, and it is the combo index, which matches the
            ' device's format index.
            If comboAudDevice.SelectedIndex >= 0 Then
                m_objMGLiveSource.SetDevice(comboAudDevice.SelectedItem.ToString(), eMGDeviceType.mgAudioCaptureDevice)
                If comboFormatAud.Items.Count > 0 Then
                    m_objMGLiveSource.SetFormat(comboFormatAud.SelectedIndex, eMGDeviceType.mgAudioCaptureDevice)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error select '" & comboAudDevice.SelectedItem.ToString() & "' audio device:" & vbLf & ex.ToString, "MGLiveSource Broadcasting Demo")
            Exit Sub
        End Try

        Try
            If comboAudDevice2.SelectedIndex >= 0 Then
                m_objMGLiveSource.SetDevice(comboAudDevice2.SelectedItem.ToString(), eMGDeviceType.mgAudioCaptureDevice2)
            End If
        Catch ex As Exception
            MessageBox.Show("Error select '" & comboAudDevice2.SelectedItem.ToString() & "' second audio device:" & vbLf & ex.ToString, "MGLiveSource Broadcasting Demo")
        End Try

        Try
            If comboAudDevice3.SelectedIndex >= 0 Then
                m_objMGLiveSource.SetDevice(comboAudDevice3.SelectedItem.ToString(), eMGDeviceType.mgAudioCaptureDevice3)
            End If
        Catch ex As Exception
            MessageBox.Show("Error select '" & comboAudDevice3.SelectedItem.ToString() & "' third audio device:" & vbLf & ex.ToString, "MGLiveSource Broadcasting Demo")
        End Try

        ' Reached only when the video and primary audio steps did not exit early.
        InitLiveSource()

    End Sub

    ''' <summary>
    ''' Audio is enabled or disabled from the check box before Init, and Init receives a new empty
    ''' object and a fixed name. If any of these calls throw, the method exits and every control
    ''' keeps its previous state. After a successful Start, the device choices are locked, streaming
    ''' start and capture are enabled, and the sink is set up on the running source.
    ''' </summary>
    Private Sub InitLiveSource()
        Try
            m_objMGLiveSource.EnableAudio(0, IIf(checkBoxAudio.Checked, 1, 0))
            Dim objPREF As Object = New Object()
            m_objMGLiveSource.Init(objPREF, "MG Live Source")
            m_objMGLiveSource.Start(0)
        Catch ex As Exception
            MessageBox.Show("Error Initialize MGLiveSource object:" & vbLf & ex.ToString, "MGLiveSource Broadcasting Demo")
            Exit Sub
        End Try

        buttonInit.Enabled = False
        buttonClose.Enabled = True
        comboVidDevice.Enabled = False
        comboAudDevice.Enabled = False
        comboAudDevice2.Enabled = False
        comboAudDevice3.Enabled = False
        comboFormatVid.Enabled = False
        comboFormatAud.Enabled = False
        comboInput.Enabled = False
        buttonStart.Enabled = True
        buttonStop.Enabled = False

        groupBoxNetwork.Enabled = True
        ' Registration can change only while the source is closed. CloseDevice enables this box
        ' again.
        checkRegisterVSources.Enabled = False
        groupBoxCapture.Enabled = True
        buttonStartCap.Enabled = True
        buttonStopCap.Enabled = False
        buttonSwitchCap.Enabled = False

        ' Makes sure one capture option is always selected, with DV as the default.
        If Not OptionDV.Checked AndAlso Not OptionAVI.Checked AndAlso Not OptionASF.Checked AndAlso Not OptionMpeg.Checked Then
            OptionDV.Checked = True
        End If

        timerVU.Enabled = True

        ' InitASFCapture must follow Init and Start, because the sink is initialized with the live
        ' source object.
        InitASFCapture()

        ' Called directly so the audio format list matches the selected codec even when no
        ' SelectedIndexChanged fired, such as when InitASFCapture found no matching codec name and
        ' left the selection unchanged.
        comboAudCodec_SelectedIndexChanged(New [Object](), New EventArgs())

    End Sub

    ''' <summary>
    ''' After closing, the video device handler is run again to reapply the device and rebuild
    ''' inputs and formats for the now-closed source.
    ''' </summary>
    Private Sub buttonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonClose.Click
        groupBoxNetwork.Enabled = False

        CloseDevice()
        comboVidDevice_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Saves the live source's current configuration. Errors are shown but change no control state.
    ''' </summary>
    Private Sub buttonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonSave.Click
        If saveFileLive.ShowDialog(Me) = DialogResult.OK Then
            Try
                m_objMGLiveSource.SaveConfigToFile(saveFileLive.FileName)
            Catch ex As Exception
                MessageBox.Show("Error save config:" & vbLf & ex.ToString, "MGLiveSource Broadcasting Demo")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' After loading, device lists are filled first, so the handlers apply the loaded devices
    ''' before the input and format lists are rebuilt from them. The source is then initialized. Any
    ''' error is swallowed, leaving the form in whatever state the last successful step produced.
    ''' </summary>
    Private Sub buttonLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonLoad.Click
        If openFileLive.ShowDialog(Me) = DialogResult.OK Then
            Try
                m_objMGLiveSource.LoadConfig(openFileLive.FileName, 0)
                FillDevices()
                UpdateVidFormats()
                UpdateInputs()
                UpdateAudFormats()
                InitLiveSource()
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub checkRegisterVSources_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkRegisterVSources.CheckedChanged
        Try
            ' The check box state is sent as 1 or 0 along with a fixed name, and errors are
            ' ignored.
            m_objMGLiveSource.RegisterAVSources(IIf(checkRegisterVSources.Checked, 1, 0), "MGLive")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Also runs before every initialization, even when nothing is open, so failures from stopping
    ''' or closing are swallowed. The sink is stopped before the live source it depends on is
    ''' closed.
    ''' </summary>
    Private Sub CloseDevice()
        ' If the live source Close throws, the network group stays disabled, because the re-enable
        ' below is inside the same Try.
        groupBoxNetwork.Enabled = False

        Try
            m_objWMVSink.Stop()
            m_objWMVSink.Close()
        Catch ex As Exception
        End Try

        Try
            m_objMGLiveSource.Close()
            buttonInit.Enabled = True
            buttonClose.Enabled = False
            comboVidDevice.Enabled = True
            comboAudDevice.Enabled = True
            comboAudDevice2.Enabled = True
            comboAudDevice3.Enabled = True
            comboFormatVid.Enabled = True
            comboFormatAud.Enabled = True
            comboInput.Enabled = True
            buttonStart.Enabled = False
            buttonStop.Enabled = False

            groupBoxNetwork.Enabled = True
            ' The recording indicator is hidden, and the VU timer is kept running.
            labelRec.Visible = False
            labelRec.BringToFront()
            timerVU.Enabled = True
            checkRegisterVSources.Enabled = True
            groupBoxCapture.Enabled = False

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Closes and reinitializes the sink on the live source, then fills the video and audio codec
    ''' lists. Each list selects the codec named in the sink's current ASF properties. The video
    ''' section also copies the bitrate.
    ''' </summary>
    Private Sub InitASFCapture()

        ' The network group is re-enabled only at the end. If sink Init fails and exits early, it
        ' stays disabled, so streaming cannot be started without a sink.
        groupBoxNetwork.Enabled = False
        Try
            m_objWMVSink.Close()
            m_objWMVSink.Init(m_objMGLiveSource, "MG ASF Capture")
        Catch ex As Exception
            MessageBox.Show("Error intialize MG WMV Sink", "MGLiveSource Broadcasting Demo")
            Exit Sub
        End Try
        comboVidCodec.Items.Clear()
        Dim nWMVCnt As Integer = 0

        Try
            m_objWMVSink.GetWMVCodecCount(nWMVCnt)
            For _sc As Integer = 0 To nWMVCnt - 1
                Dim bsCodec As String = ""
                m_objWMVSink.GetWMVCodecName(_sc, bsCodec)
                comboVidCodec.Items.Add(bsCodec)
            Next
        Catch ex As Exception
        End Try

        If comboVidCodec.Items.Count = 0 Then
            MessageBox.Show("No Windows Media Video codecs available", "MGLiveSource Broadcasting Demo")
        Else
            Try
                Dim pW As ASF_PROPS
                m_objWMVSink.GetASFProps(pW)
                ' Matching is by exact codec name. If there is no match, the selection is left
                ' unchanged.
                Dim nCID As Integer = comboVidCodec.FindStringExact(pW.bsVideoCodecName)
                If nCID >= 0 Then
                    comboVidCodec.SelectedIndex = nCID
                End If
                ' The box shows the bitrate in units of 1024, the reverse of the scaling in buttonStart_Click.
                ' For example, nBitrate 524288 shows as 512.
                numericBitrate.Value = Fix(pW.nBitrate) / 1024
            Catch ex As Exception
                ' If reading the ASF properties fails, the first codec is selected.
                comboVidCodec.SelectedIndex = 0
            End Try
        End If

        comboAudCodec.Items.Clear()
        Dim nWMACnt As Integer = 0

        Try
            m_objWMVSink.GetWMACodecCount(nWMACnt)
            For _sc As Integer = 0 To nWMACnt - 1
                Dim bsCodec As String = ""
                m_objWMVSink.GetWMACodecName(_sc, bsCodec)
                comboAudCodec.Items.Add(bsCodec)
            Next
        Catch ex As Exception
        End Try


        If comboAudCodec.Items.Count = 0 Then
            MessageBox.Show("No Windows Media Audio codecs available", "MGLiveSource Broadcasting Demo")
        Else
            Try
                Dim pW As ASF_PROPS
                m_objWMVSink.GetASFProps(pW)
                ' If the name is not found, the selection is not changed, and InitLiveSource then
                ' fills the format list explicitly.
                Dim nAid As Integer = comboAudCodec.FindStringExact(pW.bsAudioCodecName)
                If nAid >= 0 Then
                    comboAudCodec.SelectedIndex = nAid
                End If
            Catch ex As Exception
                comboAudCodec.SelectedIndex = 0
            End Try
        End If
        groupBoxNetwork.Enabled = True
    End Sub

    ''' <summary>
    ''' Lists the formats of the selected audio codec and selects the one named in the sink's ASF
    ''' properties, otherwise the first format.
    ''' </summary>
    Private Sub FillAudioFormatsCodecs()
        comboAudFormat.Items.Clear()
        ' The combo index is passed as the sink's codec index. This holds because comboAudCodec is
        ' filled in GetWMACodecName order in InitASFCapture.
        Dim nCodec As Integer = comboAudCodec.SelectedIndex
        Dim nCount As Integer = 0

        Try
            m_objWMVSink.GetWMAFormatCount(nCodec, nCount)
            For _sc As Integer = 0 To nCount - 1
                Dim bsName As String
                m_objWMVSink.GetWMAFormatName(nCodec, _sc, bsName)
                comboAudFormat.Items.Add(bsName)
            Next
        Catch ex As Exception
        End Try

        If comboAudFormat.Items.Count = 0 Then
            MessageBox.Show("No Windows Media Audio Codec formats", "MGLiveSource Broadcasting Demo")
        Else
            Try
                Dim pW As ASF_PROPS
                m_objWMVSink.GetASFProps(pW)
                Dim nAid As Integer = comboAudFormat.FindStringExact(pW.bsAudioFormat)
                If nAid >= 0 Then
                    comboAudFormat.SelectedIndex = nAid
                Else
                    comboAudFormat.SelectedIndex = 0
                End If
            Catch ex As Exception
                comboAudFormat.SelectedIndex = 0
            End Try
        End If

    End Sub

    Private Sub comboAudCodec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboAudCodec.SelectedIndexChanged
        FillAudioFormatsCodecs()

    End Sub

    ''' <summary>
    ''' At least one of HTTP or MMS must be checked. When a profile is enabled and a file was
    ''' chosen, only the profile path is set. Otherwise codecs, bitrate, audio format and strict
    ''' mode are taken from the controls. Publish settings are applied before Init, then Start(1).
    ''' </summary>
    Private Sub buttonStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonStart.Click
        If checkBoxHTTP.Checked = False AndAlso checkBoxMMS.Checked = False Then
            MessageBox.Show("Select HTTP or MMS Streaming before start", "MGLiveSource Broadcasting Demo")
            Exit Sub
        End If

        Try
            ' The sink is closed here and re-initialized below only after ASF and publish
            ' properties are set, then started.
            m_objWMVSink.Close()
            Dim _pp As New PUBLISH_PROPS
            Dim pW As New ASF_PROPS
            m_objWMVSink.GetASFProps(pW)
            If checkBoxProfile.Checked = True AndAlso openFilePRX.FileName <> "" Then
                pW.bsASFProfile = openFilePRX.FileName
            Else
                pW.bsVideoCodecName = comboVidCodec.SelectedItem.ToString()
                ' Converts the displayed value back to the sink's units. For example, 512 becomes
                ' 524288, the reverse of InitASFCapture.
                pW.nBitrate = CInt(Fix(numericBitrate.Value)) * 1024
                pW.bsAudioCodecName = comboAudCodec.SelectedItem.ToString()
                pW.bsAudioFormat = comboAudFormat.SelectedItem.ToString()
                pW.nFlags = ASF_FLAGS.ASF_STRICT_MODE
            End If
            m_objWMVSink.SetASFProps(pW)
            ' IIf returns an Object, and Fix turns it into the numeric 1 or 0 stored in the
            ' publish flags.
            _pp.bHTTPStreaming = Fix(IIf(checkBoxHTTP.Checked, 1, 0))
            ' Fix drops any fractional part of the port value.
            _pp.nHTTPPort = Fix(numericPort.Value)
            _pp.bPushStreaming = Fix(IIf(checkBoxMMS.Checked, 1, 0))
            _pp.bsServerURL = textServerURL.Text
            m_objWMVSink.SetPublishProps(_pp)
            m_objWMVSink.Init(m_objMGLiveSource, "MG ASF Capture")
            m_objWMVSink.Start(1)
        Catch ex As Exception
            MessageBox.Show("Error start streaming:" & vbLf & vbLf & ex.ToString, "MGLiveSource Broadcasting Demo")
        End Try
        buttonStart.Enabled = False

        labelRec.Visible = True
        ' SendToBack followed by BringToFront leaves the indicator on top of overlapping controls.
        labelRec.SendToBack()
        labelRec.BringToFront()

        buttonStop.Enabled = True
        buttonStart.Enabled = False

    End Sub


End Class

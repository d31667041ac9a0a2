' Drives a live capture source from a WinForms window and feeds it into a sink that buffers the
' stream to memory and disk. On load the window creates the capture object with its preview in
' panelPreview, adds a character-generator filter, lists devices and codecs, and creates the sink.
' buttonInit_Click applies the chosen devices and formats, starts the source and binds the sink to
' it. buttonStart_Click then begins buffering, and buttonStop_Click and CloseDevice take things
' down in the reverse order. While buffering, timerTSE polls the sink for its duration, buffered
' times, virtual source offset and the progress of any clip copied out of the buffer. The
' remaining handlers show or hide overlay compositions on the character generator and widen the
' window to show its panel.
Imports System.IO
Imports Microsoft.Win32
Public Class Form1

#Region " Members "

    ''' <summary>
    ''' Capture object created in Form1_Load. Every device, format, input line, stream enable and
    ''' start/stop call goes through it. If its creation fails, Form1_Load returns at once and none
    ''' of the other members are set up.
    ''' </summary>
    Private m_objMGLiveSource As MGLIVESOURCELib.CoMGLiveSourceClass
    ''' <summary>
    ''' Sink created in Form1_Load but bound to the source only in buttonInit_Click through Init.
    ''' Codec, buffer, virtual source and clip recording calls all go to this object.
    ''' </summary>
    Private m_objTSESink As MGTIMESHIFTLib.CoTSESink
    ''' <summary>
    ''' Filled as the out argument of RecordBuffer2 or RecordBufferByTime. A non-Nothing value means
    ''' a clip is being copied from the buffer, and buttonTSERec_Click uses it to choose between
    ''' starting and stopping. It is cleared on user stop, when timerTSE_Tick sees the Stopped
    ''' state, and in buttonStop_Click and CloseDevice.
    ''' </summary>
    Private m_pTSERecorder As MGTIMESHIFTLib.CoTSERecorder
    ''' <summary>
    ''' Character generator that is attached to the source as a filter. It stays Nothing if its
    ''' creation fails, and buttonCG_Click then does nothing.
    ''' </summary>
    Private m_objMLCharGen As MLCHARGENLib.CoMLCharGenClass
    ''' <summary>
    ''' Created once in Form1_Load and reused. buttonCGConfig_Click hides it and shows it again
    ''' rather than making a new one.
    ''' </summary>
    Private m_formCG As FormCG
    ''' <summary>
    ''' Folder the composition file list was read from. buttonCGLoad_Click joins it with a listed
    ''' file name, and the browse dialogs use it as their starting folder.
    ''' </summary>
    Private m_sDemoPath As String

#End Region

#Region " Form initialize MGLiveSource Object "

    ''' <summary>
    ''' InitializeComponent must run here so that every control exists before Form1_Load and the
    ''' other handlers touch them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        '
        ' Required for Windows Form Designer support
        '
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The main entry point for the application.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        ' Visual styles are enabled before Run creates the form, because the setting only affects
        ' controls created after the call.
        Application.EnableVisualStyles()
        Application.DoEvents()
        Application.Run(New Form1)
    End Sub

    ''' <summary>
    ''' Init MGLiveSource object
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order matters: the capture object comes first because every later step calls into
        ' it. A failure here shows a message and returns, leaving the sink, codecs and device
        ' lists unset.
        Try
            '
            ' Create MGLiveSource object and set default options
            '
            m_objMGLiveSource = New MGLIVESOURCELib.CoMGLiveSourceClass
            ' Starts with uncompressed output. buttonInit_Click and
            ' checkBoxCompressed_CheckedChanged later set this from the check box.
            m_objMGLiveSource.UseCompressedOutput(0)
            m_objMGLiveSource.EnableVideo(0, 1)
            ' The preview renders into panelPreview, whose window handle is passed as a 32-bit
            ' integer.
            m_objMGLiveSource.SetOutputWindow(0, panelPreview.Handle.ToInt32, 0)
        Catch ex As Exception
            MessageBox.Show("Error create MGLiveSource object:" & ControlChars.Lf & ex.ToString, _
                            "MGLiveSource TSE Demo")
            Return
        End Try

        ' Create and setup MLCharGen object
        Try
            m_objMLCharGen = New MLCHARGENLib.CoMLCharGenClass
            m_objMLCharGen.UseExtraBuffer(0)
            ' The filter is added once here, before any Init call in buttonInit_Click. Later
            ' Close/Init cycles reuse the same filter instance.
            m_objMGLiveSource.AddFilter(MGLIVESOURCELib.eMGFilterType.eMGFilterType_CharGen, m_objMLCharGen, "AlnoDex Character Generator")
            m_formCG = New FormCG()
            ' FormCG gets the same generator instance, so changes made in that window act on the
            ' overlay attached to the source.
            m_formCG.m_pMLCharGen = m_objMLCharGen


            ' buttonCG is enabled only if every step of this block succeeds, including the
            ' registry and file-list work in UpdateDemoMode. Any failure is swallowed and leaves
            ' the button as it was.
            UpdateDemoMode()
            buttonCG.Enabled = True
        Catch ex As Exception
        End Try

        ' Fill Devices List
        FillDevices()
        ' This handler runs here even though FillDevices may already have raised it by selecting
        ' index 0. With an empty device list, SelectedItem is Nothing and SetDevice throws. The
        ' handler still goes on to rebuild the input and format lists.
        comboVidDevice_SelectedIndexChanged(sender, e)

        '
        ' Create MGLiveSource TSE Sink object and set default options
        '
        Try
            ' The sink is created after the device lists are filled. If this fails, Form1_Load
            ' returns before FillCodecs, so the codec list stays empty.
            m_objTSESink = New MGTIMESHIFTLib.CoTSESinkClass
        Catch ex As Exception
            MessageBox.Show("Error create MGLiveSource object:" & ControlChars.Lf & ex.ToString, _
                            "MGLiveSource TSE Demo")
            Return
        End Try

        '
        ' Fill codecs list
        '
        FillCodecs()
    End Sub

    ''' <summary>
    ''' The sink is stopped and closed before the source because it was initialised on the source.
    ''' Each object has its own Try, so a failure on the sink, such as when it was never created,
    ''' does not skip closing the source.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Close Time-Shift Engine Sink
        Try
            m_objTSESink.Stop()
            m_objTSESink.Close()
        Catch ex As Exception
        End Try

        ' Close MG Live Source
        Try
            m_objMGLiveSource.Stop()
            m_objMGLiveSource.Close()
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region " Fill Devices Methods "

    ''' <summary>
    ''' Fills four device lists with the same pattern: ask the source for a count per device type,
    ''' then fetch each name by index. A failure part way keeps the names gathered so far. Video and
    ''' primary audio select their first entry, or warn when empty. The second and third audio lists
    ''' select their last entry and stay silent when empty. They have no selection handler, so those
    ''' choices reach the source only in buttonInit_Click.
    ''' </summary>
    Private Sub FillDevices()
        '
        ' Fill video capture devices
        '
        comboVidDevice.Items.Clear()

        Dim nDevices As Integer = 0
        Dim nDev As Integer
        Dim sDevName As String
        Try
            ' The count comes back through a ByRef argument. If the call throws, the loop never
            ' runs and the list stays empty.
            m_objMGLiveSource.GetAvailableDeviceCount(nDevices, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_VFW)
            For nDev = 0 To nDevices - 1
                m_objMGLiveSource.GetDeviceName(nDev, sDevName, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_VFW)
                comboVidDevice.Items.Add(sDevName)
            Next
        Catch ex As Exception
        End Try
        If comboVidDevice.Items.Count = 0 Then
            MessageBox.Show("No video capture device available", _
                            "MGLiveSource TSE Demo")
        Else
            ' Changing the selection from -1 to 0 raises comboVidDevice_SelectedIndexChanged,
            ' which sets the device on the source and rebuilds the input and format lists.
            comboVidDevice.SelectedIndex = 0
        End If

        '
        ' Fill audio capture devices
        '
        comboAudDevice.Items.Clear()

        ' The count is reset before each query so that a failed call leaves zero rather than the
        ' previous device type's count.
        nDevices = 0
        Try
            m_objMGLiveSource.GetAvailableDeviceCount(nDevices, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_DSound)
            For nDev = 0 To nDevices - 1
                m_objMGLiveSource.GetDeviceName(nDev, sDevName, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_DSound)
                comboAudDevice.Items.Add(sDevName)
            Next
        Catch ex As Exception
        End Try
        If comboAudDevice.Items.Count = 0 Then
            MessageBox.Show("No audio capture device available", _
                            "MGLiveSource TSE Demo")
        Else
            ' As with video, this raises comboAudDevice_SelectedIndexChanged, which selects the
            ' device and rebuilds the audio format list.
            comboAudDevice.SelectedIndex = 0
        End If

        '
        ' Fill audio2 capture devices
        '
        comboAudDevice2.Items.Clear()

        nDevices = 0
        Try
            ' Get audio2 capture devices
            m_objMGLiveSource.GetAvailableDeviceCount(nDevices, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_DSound2)

            ' Fill audio capture devices
            For nDev = 0 To nDevices - 1
                m_objMGLiveSource.GetDeviceName(nDev, sDevName, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_DSound2)
                comboAudDevice2.Items.Add(sDevName)
            Next
        Catch ex As Exception
        End Try
        If comboAudDevice2.Items.Count > 0 Then
            ' Selects the last entry. With three devices listed, index 2 is chosen.
            comboAudDevice2.SelectedIndex = comboAudDevice2.Items.Count - 1
        End If

        '
        ' Fill audio3 capture devices
        '
        comboAudDevice3.Items.Clear()

        nDevices = 0
        Try
            ' Get audio3 capture devices
            m_objMGLiveSource.GetAvailableDeviceCount(nDevices, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_DSound3)

            ' Fill audio capture devices
            For nDev = 0 To nDevices - 1
                m_objMGLiveSource.GetDeviceName(nDev, sDevName, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_DSound3)
                comboAudDevice3.Items.Add(sDevName)
            Next
        Catch ex As Exception
        End Try
        If comboAudDevice3.Items.Count > 0 Then
            ' Same rule as the second list: the last entry is selected, and nothing happens when
            ' the list is empty.
            comboAudDevice3.SelectedIndex = comboAudDevice3.Items.Count - 1
        End If

    End Sub

#End Region

#Region " Update Inputs/Formats Methods "

    ''' <summary>
    ''' Rebuilds the input line list for the current video device and shows the line the source
    ''' reports. The combo stays disabled unless at least one line is listed.
    ''' </summary>
    Private Sub UpdateInputs()
        comboInput.Enabled = False
        comboInput.Items.Clear()

        Dim nLines As Integer = 0
        Dim nLine As Integer
        Dim sLineName As String
        Try
            ' Get video input lines
            m_objMGLiveSource.GetLinesCount(nLines, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_VFW)

            ' Fill video input lines
            For nLine = 0 To nLines - 1
                m_objMGLiveSource.GetLineName(nLine, sLineName, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_VFW)
                comboInput.Items.Add(sLineName)
            Next
        Catch ex As Exception
        End Try

        ' if exist video inputs select current
        If comboInput.Items.Count > 0 Then
            comboInput.Enabled = True
            Dim nCurLine As Integer = 0
            Try
                ' Setting SelectedIndex raises comboInput_SelectedIndexChanged, which sends the
                ' same index back through SetLine. An index out of range throws, is caught, and
                ' leaves the combo with no selection.
                m_objMGLiveSource.GetLine(nCurLine, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_VFW)
                comboInput.SelectedIndex = nCurLine
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the video format list and shows the source's current format.
    ''' </summary>
    Private Sub UpdateVidFormats()
        comboFormatVid.Enabled = False
        comboFormatVid.Items.Clear()

        Dim nFormats As Integer = 0
        Dim nFormat As Integer
        Dim sFormatName As String
        Try
            m_objMGLiveSource.GetFormatCount(nFormats, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_VFW)
            For nFormat = 0 To nFormats - 1
                m_objMGLiveSource.GetFormatName(nFormat, sFormatName, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_VFW)
                comboFormatVid.Items.Add(sFormatName)
            Next
        Catch ex As Exception
        End Try
        ' if exist format select current
        If comboFormatVid.Items.Count > 0 Then
            comboFormatVid.Enabled = True
            Dim nCurFormat As Integer = 0
            Dim sCurFormat As String
            m_objMGLiveSource.GetFormat(nCurFormat, sCurFormat, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_VFW)
            ' GetFormat returns -1 when the current format is not one of the listed ones. The name
            ' it returns is then shown as plain text with no selected index. For example, index 2
            ' selects the third entry, while -1 puts the returned name in the text box.
            If Not nCurFormat = -1 Then
                comboFormatVid.SelectedIndex = nCurFormat
            Else
                comboFormatVid.Text = sCurFormat
            End If
        End If
    End Sub

    Private Sub UpdateAudFormats()
        comboFormatAud.Enabled = False
        comboFormatAud.Items.Clear()

        Dim nFormats As Integer = 0
        Dim nFormat As Integer
        Dim sFormatName As String
        Try
            m_objMGLiveSource.GetFormatCount(nFormats, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_DSound)
            For nFormat = 0 To nFormats - 1
                m_objMGLiveSource.GetFormatName(nFormat, sFormatName, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_DSound)
                comboFormatAud.Items.Add(sFormatName)
            Next
        Catch ex As Exception
        End Try
        ' if exist format select current
        If comboFormatAud.Items.Count > 0 Then
            comboFormatAud.Enabled = True
            Dim nCurFormat As Integer = 0
            ' Unlike the video version, GetFormat here sits in its own Try. If it fails,
            ' nCurFormat stays 0 and the first audio format is selected.
            Dim sCurFormat As String = ""
            Try
                m_objMGLiveSource.GetFormat(nCurFormat, sCurFormat, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_DSound)
            Catch ex As Exception
            End Try
            If Not nCurFormat = -1 Then
                comboFormatAud.SelectedIndex = nCurFormat
            Else
                comboFormatAud.Text = sCurFormat
            End If
        End If
    End Sub

#End Region

#Region " Controls events handlers "

    ''' <summary>
    ''' Runs on every selection change, including the ones made in code by FillDevices, Form1_Load
    ''' and the fallback below. The input and format lists are rebuilt after either outcome, so they
    ''' come from whatever device the source now holds.
    ''' </summary>
    Private Sub comboVidDevice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboVidDevice.SelectedIndexChanged
        Try
            m_objMGLiveSource.SetDevice(comboVidDevice.SelectedItem.ToString, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_VFW)
        Catch ex As Exception
            Dim sCurDevice As String
            Try
                ' On failure the combo moves back to the device the source still reports, and that
                ' assignment raises this handler again. It falls back to the first entry when
                ' GetDevice also fails and the list has one.
                m_objMGLiveSource.GetDevice(sCurDevice, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_VFW)
                Dim nIndex As Integer = comboVidDevice.FindStringExact(sCurDevice)
                If nIndex >= 0 Then
                    comboVidDevice.SelectedIndex = nIndex
                End If
            Catch ex_get As Exception
                If comboVidDevice.Items.Count > 0 Then comboVidDevice.SelectedIndex = 0
            End Try
        End Try
        UpdateInputs()
        UpdateVidFormats()
    End Sub

    ''' <summary>
    ''' Audio counterpart of the video device handler. There are no audio input lines, so only the
    ''' format list is rebuilt.
    ''' </summary>
    Private Sub comboAudDevice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboAudDevice.SelectedIndexChanged
        Try
            m_objMGLiveSource.SetDevice(comboAudDevice.SelectedItem.ToString, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_DSound)
        Catch ex As Exception
            Dim sCurDevice As String
            Try
                m_objMGLiveSource.GetDevice(sCurDevice, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_DSound)
                Dim nIndex As Integer = comboAudDevice.FindStringExact(sCurDevice)
                If nIndex >= 0 Then
                    comboAudDevice.SelectedIndex = nIndex
                End If
            Catch ex_get As Exception
                ' Falls back to the first entry when the source cannot report its current audio
                ' device. This raises the handler again for that device.
                comboAudDevice.SelectedIndex = 0
            End Try
        End Try
        UpdateAudFormats()
    End Sub

    Private Sub comboInput_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboInput.SelectedIndexChanged
        Try
            ' Sends the combo index as the line number. On failure the list is rebuilt from the
            ' source, and reselecting the reported line raises this handler once more with that
            ' index.
            m_objMGLiveSource.SetLine(comboInput.SelectedIndex, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_VFW)
        Catch ex As Exception
            UpdateInputs()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new capture session in a fixed order. Any previous session is closed first. Then
    ''' the compression mode, the video device, format and line, and the primary audio device and
    ''' format are applied, and a failure in any of these aborts. Failures on the second and third
    ''' audio devices are only reported. Finally the streams are enabled, Init and Start run, the
    ''' device controls are locked, and the sink is bound to the running source.
    ''' </summary>
    Private Sub buttonInit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonInit.Click
        ' Close Capture Devices
        CloseDevice()

        ' Compressed or Uncompressed
        Try
            ' IIf returns Object, so the check box becomes 1 or 0 here. The setting is applied
            ' before the device is chosen.
            m_objMGLiveSource.UseCompressedOutput(IIf(checkBoxCompressed.Checked, 1, 0))

            ' select video device
            m_objMGLiveSource.SetDevice(comboVidDevice.SelectedItem.ToString, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_VFW)

            ' Select video format
            If comboFormatVid.Items.Count > 0 Then
                ' Passes the combo index as it stands. This is -1 when UpdateVidFormats could only
                ' show the current format as text.
                m_objMGLiveSource.SetFormat(comboFormatVid.SelectedIndex, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_VFW)
            End If

            ' Select video input
            If comboInput.Items.Count > 0 Then
                m_objMGLiveSource.SetLine(comboInput.SelectedIndex, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_VFW)
            End If
        Catch ex As Exception
            MessageBox.Show("Error select '" & comboVidDevice.Text & "' video device:" _
                & ControlChars.Lf & ex.ToString, _
                "MGLiveSource TSE Demo")
            Return
        End Try

        ' Select audio format
        Try
            ' Audio setup is skipped entirely when no primary audio device is selected, and
            ' capture goes on with video alone.
            If comboAudDevice.SelectedIndex >= 0 Then
                m_objMGLiveSource.SetDevice(comboAudDevice.SelectedItem.ToString, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_DSound)
                ' Select audio format
                If comboFormatAud.Items.Count > 0 Then
                    m_objMGLiveSource.SetFormat(comboFormatAud.SelectedIndex, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_DSound)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error select '" & comboAudDevice.SelectedItem.ToString & "' audio device:" _
                & ControlChars.Lf & ex.ToString, _
                "MGLiveSource TSE Demo")
            Return
        End Try

        ' Select audio2 format
        Try
            ' Failures on the second and third audio devices show a message but do not return, so
            ' Init still runs.
            If comboAudDevice2.SelectedIndex >= 0 Then
                m_objMGLiveSource.SetDevice(comboAudDevice2.SelectedItem.ToString, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_DSound2)
            End If
        Catch ex As Exception
            MessageBox.Show("Error select '" & comboAudDevice2.SelectedItem.ToString & "' second audio device:" _
                & ControlChars.Lf & ex.ToString, _
                "MGLiveSource Broadcasting Demo")
        End Try

        ' Select audio3 format
        Try
            If comboAudDevice3.SelectedIndex >= 0 Then
                m_objMGLiveSource.SetDevice(comboAudDevice3.SelectedItem.ToString, MGLIVESOURCELib.eMGDeviceType.eMGDeviceType_DSound3)
            End If
        Catch ex As Exception
            MessageBox.Show("Error select '" & comboAudDevice3.SelectedItem.ToString & "' third audio device:" _
                & ControlChars.Lf & ex.ToString, _
                "MGLiveSource Broadcasting Demo")
        End Try

        ' Init MGLiveSource
        Try
            ' Stream 0 of video and audio is switched from the check boxes right before Init, so
            ' their state at this moment is what the session starts with.
            m_objMGLiveSource.EnableVideo(0, IIf(checkBoxVideo.Checked, 1, 0))
            m_objMGLiveSource.EnableAudio(0, IIf(checkBoxAudio.Checked, 1, 0))

            ' A fresh Object is passed as the first Init argument. This form never reads it
            ' afterwards.
            Dim eGroup As Object
            eGroup = New Object
            m_objMGLiveSource.Init(eGroup, "MG Live Source")
            m_objMGLiveSource.Start(0)
        Catch ex As Exception
            MessageBox.Show("Error Initialize MGLiveSource object:" & ControlChars.Lf & ex.ToString, _
                            "MGLiveSource TSE Demo")
            Return
        End Try

        '
        ' init UI
        '
        buttonInit.Enabled = False
        buttonClose.Enabled = True
        comboVidDevice.Enabled = False
        comboAudDevice.Enabled = False
        comboAudDevice2.Enabled = False
        comboAudDevice3.Enabled = False
        comboFormatVid.Enabled = False
        comboFormatAud.Enabled = False
        checkBoxCompressed.Enabled = False


        ' Initialize Time-Shift Sink Object
        Try
            ' The sink needs the started source as its input. If this fails, the source keeps
            ' running and panelTSE stays disabled. buttonClose is already enabled so the user can
            ' take the session down.
            m_objTSESink.Init(m_objMGLiveSource, "MG TSE Sink")
        Catch ex As Exception
            MessageBox.Show("Error Initialize MG TSE Sink:" & ControlChars.Lf & ex.ToString, _
                "MGLiveSource TSE Demo")
            Return
        End Try

        '
        ' init UI
        '
        panelTSE.Enabled = True
        buttonStart.Enabled = True
        buttonStop.Enabled = False
    End Sub

    Private Sub buttonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonClose.Click
        '
        ' Close Capture Devices
        '
        CloseDevice()
    End Sub

    ''' <summary>
    ''' Tears down a session. It runs the Stop handler to end buffering and reset the buffering
    ''' controls, then closes the sink before the source. buttonInit_Click also calls it before
    ''' every Init. The closes and the UI reset share one Try, so a throw from either Close leaves
    ''' the controls in their running state.
    ''' </summary>
    Private Sub CloseDevice()
        '
        ' Close MG TSE Sink capture stream
        '
        buttonStop_Click(Me, New System.EventArgs)

        '
        ' try close MG Live Source
        '
        Try
            ' Close Time-Shift Engine Sink
            m_objTSESink.Close()

            ' Close MG Live Source
            m_objMGLiveSource.Close()

            '
            ' init UI
            '
            panelTSE.Enabled = False
            buttonInit.Enabled = True
            buttonClose.Enabled = False
            comboVidDevice.Enabled = True
            comboAudDevice.Enabled = True
            comboAudDevice2.Enabled = True
            comboAudDevice3.Enabled = True
            comboFormatVid.Enabled = True
            comboFormatAud.Enabled = True
            checkBoxCompressed.Enabled = True
            buttonStart.Enabled = False
            buttonStop.Enabled = False
            panelTSE.Enabled = True
            ' Hides the buffering status line that buttonStart_Click showed over the preview.
            labelRec.Visible = False
            labelRec.BringToFront()

            panelVD.Enabled = False
            panelRec.Enabled = False
            timerTSE.Enabled = False
            buttonTSERec.Text = "Record"
            labelTSERec.Enabled = False
            ' Drops any clip recording without calling StopRecording. buttonStop_Click, which ran
            ' above, has already done the same.
            m_pTSERecorder = Nothing
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Switches video stream 0 on the source live. If the call fails, the box is unchecked, which
    ''' raises this handler again with 0.
    ''' </summary>
    Private Sub checkBoxPreview_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxVideo.CheckedChanged
        Try
            m_objMGLiveSource.EnableVideo(0, IIf(checkBoxVideo.Checked, 1, 0))
        Catch ex As Exception
            checkBoxVideo.Checked = False
        End Try
    End Sub

    Private Sub checkBoxAudio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxAudio.CheckedChanged
        Try
            m_objMGLiveSource.EnableAudio(0, IIf(checkBoxAudio.Checked, 1, 0))
        Catch ex As Exception
            checkBoxAudio.Checked = False
        End Try
    End Sub

    ''' <summary>
    ''' Renames the first codec entry to match the mode. FillCodecs runs only at load, so the sink
    ''' codec names listed after the first entry stay as they were. A failed call unchecks the box,
    ''' which re-runs this handler in uncompressed mode.
    ''' </summary>
    Private Sub checkBoxCompressed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxCompressed.CheckedChanged
        If comboVidCodec.Items.Count > 0 Then
            comboVidCodec.Items(0) = IIf(checkBoxCompressed.Checked, "<Source Compression>", "<Uncompressed>")
        End If
        ' Compressed or Uncompressed
        Try
            m_objMGLiveSource.UseCompressedOutput(IIf(checkBoxCompressed.Checked, 1, 0))
        Catch ex As Exception
            checkBoxCompressed.Checked = False
        End Try
    End Sub

    ''' <summary>
    ''' Entry 0 is always a placeholder meaning no sink codec; comboVidCodec_SelectedIndexChanged
    ''' sends an empty name for it. In compressed mode only the placeholder is listed. Otherwise the
    ''' sink's codec names follow it, and the sink's current codec is selected.
    ''' </summary>
    Private Sub FillCodecs()
        comboVidCodec.Items.Clear()
        If checkBoxCompressed.Checked Then
            comboVidCodec.Items.Add("<Source Compression>")
            comboVidCodec.SelectedIndex = 0
        Else
            comboVidCodec.Items.Add("<Uncompressed>")
            ' get video codecs
            Try
                Dim nCodecs As Integer = 0
                m_objTSESink.GetVideoCodecCount(nCodecs)
                For nCodec As Integer = 0 To nCodecs - 1
                    Dim sCodecName As String = ""
                    m_objTSESink.GetVideoCodecName(nCodec, sCodecName)
                    comboVidCodec.Items.Add(sCodecName)
                Next

                If comboVidCodec.Items.Count > 0 Then
                    ' get current video codec
                    Dim sCurCodec As String = ""
                    m_objTSESink.GetVideoCodec(sCurCodec)
                    ' FindString matches by prefix, ignoring case. A match at index 0 or no match
                    ' (-1) both select the placeholder. For example, a current codec matching the
                    ' fourth entry gives index 3.
                    Dim nIndex As Integer = comboVidCodec.FindString(sCurCodec)
                    If nIndex > 0 Then
                        comboVidCodec.SelectedIndex = nIndex
                    Else
                        comboVidCodec.SelectedIndex = 0
                    End If
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub checkBoxMemoryOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxMemoryOnly.CheckedChanged
        ' In memory-only mode buttonStart_Click sends 0 instead of the maximum size, so that box
        ' is disabled.
        numericMaxSize.Enabled = Not checkBoxMemoryOnly.Checked
    End Sub

    ''' <summary>
    ''' Starts buffering only after the user confirms a file name. Codec names containing "DMO" are
    ''' cleared and set again just before the buffer size, storage limit, file name and Start are
    ''' applied.
    ''' </summary>
    Private Sub buttonStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonStart.Click
        If saveFileTSE.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Start time-shift
            Try
                If comboVidCodec.SelectedItem.ToString.Contains("DMO") Then
                    m_objTSESink.SetVideoCodec("")
                    m_objTSESink.SetVideoCodec(comboVidCodec.SelectedItem.ToString)
                End If
                ' The megabyte value becomes bytes with Integer arithmetic. For example, 64 gives
                ' 64 × 1024 × 1024 = 67,108,864. Values of 2048 or more exceed Integer and throw,
                ' and the Catch below reports it.
                m_objTSESink.SetMemoryBufferSize(CInt(Fix(numericMemory.Value)) * 1024 * 1024)
                ' The storage limit is given in seconds. Memory-only mode sends 0 in place of
                ' numericMaxSize.
                m_objTSESink.SetStorageParam(IIf(checkBoxMemoryOnly.Checked, 0, CInt(Fix(numericMaxSize.Value))), 0, MGTIMESHIFTLib.eTimeShiftUnits.eTimeShiftUnits_Seconds)
                m_objTSESink.SetFileName(saveFileTSE.FileName, 0)
                m_objTSESink.Start(1)
            Catch ex As Exception
                MessageBox.Show("Error Start MG TSE Sink:" & ControlChars.Lf & ex.ToString, _
                    "MGLiveSource TSE Demo")
                Return
            End Try

            labelRec.Visible = True
            ' Sending the label to the back and then to the front leaves it on top of the preview
            ' panel.
            labelRec.SendToBack()
            labelRec.BringToFront()

            '
            ' UI
            '
            comboVidCodec.Enabled = False
            buttonProps.Enabled = False
            numericMaxSize.Enabled = False
            numericMemory.Enabled = False
            checkBoxMemoryOnly.Enabled = False
            buttonStop.Enabled = True
            buttonStart.Enabled = False
            panelVD.Enabled = True
            panelRec.Enabled = True
            ' Enabling timerTSE starts the periodic status polling in timerTSE_Tick.
            timerTSE.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Also called from CloseDevice. Unchecking checkBoxRegVirtual raises its handler, which
    ''' removes the virtual source. The recorder reference is dropped without StopRecording.
    ''' </summary>
    Private Sub buttonStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonStop.Click
        ' Stop Time-Shift
        Try
            m_objTSESink.Stop()
        Catch ex As Exception
        End Try

        labelRec.Visible = False
        labelRec.BringToFront()

        '
        ' UI
        '
        buttonStop.Enabled = False
        buttonStart.Enabled = True
        comboVidCodec.Enabled = True
        buttonProps.Enabled = True
        numericMaxSize.Enabled = Not checkBoxMemoryOnly.Checked
        numericMemory.Enabled = True
        checkBoxMemoryOnly.Enabled = True
        panelVD.Enabled = False
        panelRec.Enabled = False
        checkBoxRegVirtual.Checked = False
        timerTSE.Enabled = False
        buttonTSERec.Text = "Record"
        labelTSERec.Enabled = False
        m_pTSERecorder = Nothing
    End Sub

    ''' <summary>
    ''' Polls the sink for status. The Try covers the whole tick, so a failing call skips the rest
    ''' of that tick's updates.
    ''' </summary>
    Private Sub timerTSE_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerTSE.Tick
        Try
            ' update recorded duration
            Dim dblDuration As Double = 0
            m_objTSESink.GetRecordedDuration(dblDuration)

            ' update times in buffer
            Dim tmBegin As MGTIMESHIFTLib.MG_DATETIME
            Dim tmEnd As MGTIMESHIFTLib.MG_DATETIME
            m_objTSESink.GetAvailableTimes(tmBegin, tmEnd)

            ' A new Date is midnight of year one. Adding the duration shows it as a time of day:
            ' 3725.5 seconds becomes 1:02:05 in the "T" format and "3725.50" in the seconds text.
            Dim tmStop As Date = New Date
            tmStop = tmStop.AddSeconds(dblDuration)

            ' Hours are unpadded while minutes and seconds get two digits. For example, hour 9,
            ' minute 5 and second 7 shows as 9:05:07.
            labelRec.Text = "  TSE Record - Available Time: [" & tmBegin.nHour.ToString & ":" & tmBegin.nMinute.ToString("00") & ":" & _
                tmBegin.nSecond.ToString("00") & "-" & tmEnd.nHour.ToString & ":" & tmEnd.nMinute.ToString("00") & ":" & tmEnd.nSecond.ToString("00") & _
                "]   " & dblDuration.ToString("0.00") & " seconds (" & tmStop.ToString("T") & ")"

            If checkBoxRegVirtual.Checked Then
                Dim dblOffsetReq As Double = 0.0
                Dim tmOffset As MGTIMESHIFTLib.MG_DATETIME
                ' The virtual source is looked up by name. "TSE Sample" must match the name used
                ' by the add, remove and offset calls.
                m_objTSESink.GetTSEVirtualSourceOffset("TSE Sample", dblOffsetReq, tmOffset)
                Dim dtOffset As Date = New Date
                dtOffset = dtOffset.AddSeconds(dblOffsetReq)
                labelTSPos.Text = "Time: " & tmOffset.nHour.ToString & ":" & tmOffset.nMinute.ToString("00") & ":" & _
                tmOffset.nSecond.ToString("00") & "  " & dblOffsetReq.ToString("00.00") & " sec. (" & dtOffset.ToString("T") & ") in past"
            End If

            ' update recorded time or stop recording
            If Not m_pTSERecorder Is Nothing Then
                Dim currentState As MGTIMESHIFTLib.eMGState
                Dim dblStart As Double = 0
                Dim dblCurrent As Double = 0
                Dim dblStop As Double = 0
                m_pTSERecorder.GetProgress(currentState, dblStart, dblStop, dblCurrent)
                labelTSERec.Text = "Recorded: " & dblCurrent.ToString("0.00") & " from (" & _
                    dblStart.ToString("0.00") & "-" & dblStop.ToString("0.00") & ")"

                If currentState = MGTIMESHIFTLib.eMGState.eMGState_Stopped Then
                    buttonTSERec.Text = "Record"
                    labelTSERec.Enabled = False
                    m_pTSERecorder = Nothing
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds or removes the named virtual source and turns on its offset controls. Errors are
    ''' swallowed, so the check box can end up out of step with the sink.
    ''' </summary>
    Private Sub checkBoxRegVirtual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxRegVirtual.CheckedChanged
        Try
            If checkBoxRegVirtual.Checked Then
                m_objTSESink.AddTSEVirtualSource("TSE Sample", 10)
                labelTSPos.Enabled = True
                trackBarTSOffset.Enabled = True
            Else
                m_objTSESink.RemoveTSEVirtualSource("TSE Sample")
                labelTSPos.Enabled = False
                trackBarTSOffset.Enabled = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Maps the slider to an offset into the past. The right end gives 0 and the left end gives the
    ''' whole recorded duration. For example, with 120 s recorded, Maximum 100 and Value 25, the
    ''' offset is 120 × 75 / 100 = 90 s.
    ''' </summary>
    Private Sub trackBarTSOffset_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackBarTSOffset.Scroll
        Try
            If checkBoxRegVirtual.Checked Then
                ' get max duration
                Dim dblMax As Double = 0
                m_objTSESink.GetRecordedDuration(dblMax)
                dblMax = (dblMax * (trackBarTSOffset.Maximum - trackBarTSOffset.Value)) / trackBarTSOffset.Maximum
                m_objTSESink.SetTSEVirtualSourceOffset("TSE Sample", dblMax)
                ' The numeric box mirrors the offset just sent, so buttonSetOffset_Click can
                ' resend or adjust it.
                numericVirtualOffset.Value = New Decimal(dblMax)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub numericVirtualOffset_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numericVirtualOffset.ValueChanged
    End Sub

    ''' <summary>
    ''' Sends the numeric box value, in seconds into the past, as the virtual source offset. It does
    ''' nothing unless the virtual source is registered.
    ''' </summary>
    Private Sub buttonSetOffset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonSetOffset.Click
        Try
            If checkBoxRegVirtual.Checked Then
                Dim dbl As Double = CDbl(numericVirtualOffset.Value)
                m_objTSESink.SetTSEVirtualSourceOffset("TSE Sample", dbl)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Toggles copying a clip out of the buffer. A clip can start at a clock time taken from the
    ''' picker's hour, minute and second, or at an offset before now. For ASF with recompression, a
    ''' profile file is required, and cancelling its dialog returns without recording. AVI never
    ''' recompresses. The button text changes only after the record call returns without throwing.
    ''' </summary>
    Private Sub buttonTSERec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonTSERec.Click
        Try
            ' copy start time
            Dim tmBegin As New MGTIMESHIFTLib.MG_DATETIME
            tmBegin.nSecond = dateTimeTSEStart.Value.Second
            tmBegin.nMinute = dateTimeTSEStart.Value.Minute
            tmBegin.nHour = dateTimeTSEStart.Value.Hour

            If m_pTSERecorder Is Nothing Then
                If radioButtonASF.Checked Then
                    If saveFileTSERec_ASF.ShowDialog() = DialogResult.OK Then
                        ' A profile picked earlier, for example by radioButtonASF_Click, is
                        ' reused. The dialog opens only when none is set.
                        If checkBoxRecompress.Checked AndAlso openFileProfile.FileName = "" Then
                            If Not openFileProfile.ShowDialog(Me) = DialogResult.OK Then
                                Return
                            End If
                        End If

                        If checkBoxUseTime.Checked Then
                            m_objTSESink.RecordBufferByTime(MGTIMESHIFTLib.eTimeShiftFile.eTimeShiftFile_ASF_ASF, _
                                saveFileTSERec_ASF.FileName, openFileProfile.FileName, IIf(checkBoxRecompress.Checked, 1, 0), tmBegin, _
                                CDbl(numericTSEDuration.Value), m_pTSERecorder)
                        Else
                            ' The offset box holds seconds back from now and is negated here. For
                            ' example, 30 is sent as -30.
                            m_objTSESink.RecordBuffer2(MGTIMESHIFTLib.eTimeShiftFile.eTimeShiftFile_ASF_ASF, _
                                saveFileTSERec_ASF.FileName, openFileProfile.FileName, IIf(checkBoxRecompress.Checked, 1, 0), _
                                CDbl(numericTSEOffset.Value) * (-1), CDbl(numericTSEDuration.Value), m_pTSERecorder)
                        End If

                        buttonTSERec.Text = "Stop Rec"
                        labelTSERec.Enabled = True
                    End If
                Else
                    If saveFileTSERec_AVI.ShowDialog = DialogResult.OK Then
                        If checkBoxUseTime.Checked Then
                            m_objTSESink.RecordBufferByTime(MGTIMESHIFTLib.eTimeShiftFile.eTimeShiftFile_AVI_AVI, _
                                saveFileTSERec_AVI.FileName, "", 0, tmBegin, _
                                CDbl(numericTSEDuration.Value), m_pTSERecorder)
                        Else
                            m_objTSESink.RecordBuffer2(MGTIMESHIFTLib.eTimeShiftFile.eTimeShiftFile_AVI_AVI, _
                                saveFileTSERec_AVI.FileName, "", 0, _
                                CDbl(numericTSEOffset.Value) * (-1), CDbl(numericTSEDuration.Value), m_pTSERecorder)
                        End If
                        buttonTSERec.Text = "Stop Rec"
                        labelTSERec.Enabled = True
                    End If
                End If
            Else
                ' Stop recording
                m_pTSERecorder.StopRecording()
                ' Same reset as timerTSE_Tick does when the recorder reports Stopped.
                buttonTSERec.Text = "Record"
                labelTSERec.Enabled = False
                m_pTSERecorder = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub radioButtonAVI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioButtonAVI.CheckedChanged
        ' AVI clips never recompress, so the option is disabled. radioButtonASF_Click enables it
        ' again.
        checkBoxRecompress.Enabled = Not radioButtonAVI.Checked
    End Sub

    Private Sub radioButtonASF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioButtonASF.Click
        ' Each click on ASF clears the profile and asks for a new one. If the user cancels,
        ' buttonTSERec_Click asks again when recompression is checked.
        If radioButtonASF.Checked Then
            checkBoxRecompress.Enabled = True
            openFileProfile.FileName = ""
            openFileProfile.ShowDialog(Me)
        End If
    End Sub

    ''' <summary>
    ''' Index 0 clears the sink codec by sending an empty name. For names containing "DMO", the
    ''' bitrate from numericRate is sent first, in units of 1024: 500 gives 512,000. On failure the
    ''' selection returns to 0, which re-runs this handler and clears the codec.
    ''' </summary>
    Private Sub comboVidCodec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboVidCodec.SelectedIndexChanged
        Try
            If comboVidCodec.SelectedIndex > 0 Then
                Dim sCodec As String = comboVidCodec.SelectedItem.ToString
                If sCodec.Contains("DMO") Then
                    ' Set Codec Properties
                    m_objTSESink.SetDMOCodecProps(CInt(Fix(numericRate.Value)) * 1024, "")
                    numericRate.Enabled = True
                Else
                    numericRate.Enabled = True
                End If
                m_objTSESink.SetVideoCodec(comboVidCodec.SelectedItem.ToString)
            Else
                m_objTSESink.SetVideoCodec("")
            End If
        Catch ex As Exception
            MessageBox.Show("Error select '" & comboVidCodec.SelectedItem.ToString & "' video codec", _
                "MGLiveSource TSE Demo")
            comboVidCodec.SelectedIndex = 0
        End Try
    End Sub

    Private Sub numericRate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numericRate.ValueChanged
        Try
            ' Sends the rate on every change, whichever codec is selected. Failures are ignored.
            m_objTSESink.SetDMOCodecProps(CInt(Fix(numericRate.Value)) * 1024, "")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub buttonProps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonProps.Click
        Try
            ' Opens the selected codec's property dialog, owned by this window. On failure the
            ' selection falls back to the placeholder entry.
            m_objTSESink.ShowVideoCodecProps(Me.Handle.ToInt32)
        Catch ex As Exception
            MessageBox.Show("Error show '" & comboVidCodec.SelectedItem.ToString & "' codec props:" & _
                ControlChars.Lf & ex.ToString, "MGLiveSource TSE Demo")
            comboVidCodec.SelectedIndex = 0
        End Try
    End Sub

    Private Sub checkBoxUseMotion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxUseMotion.CheckedChanged

    End Sub

    ''' <summary>
    ''' Shows motion statistics over the preview and restarts timerMotion. With checkBoxUseMotion
    ''' checked, a running clip has its stop position moved by the duration value. Otherwise a new
    ''' clip starts in the format chosen by the radio buttons.
    ''' </summary>
    Private Sub m_objMLDetector_OnChangeDetect(ByVal dblTime As Double, ByVal nDiffBlocks As Integer, ByVal nDiffBlocksSlow As Integer)
        labelMotion.Text = "  Detect Motion    Time:  " & dblTime.ToString("0.00") & "  Diff Blocks: " & _
            nDiffBlocks & "  Slow Diff Blocks: " & nDiffBlocksSlow
        labelMotion.SendToBack()
        labelMotion.Visible = True
        labelMotion.BringToFront()
        ' Reset timer
        timerMotion.Enabled = True

        ' Start recording if need
        If checkBoxUseMotion.Checked Then
            If Not m_pTSERecorder Is Nothing Then
                ' Update stop pos
                m_pTSERecorder.UpdateStopPos(CDbl(numericTSEDuration.Value))
            Else
                ' Start recording
                Dim dtCurrent As Date = DateTime.Now
                Dim sFileName As String = "Motion_Detect_" & dtCurrent.ToString("s")
                ' The "s" format gives a sortable date and time, and colons become dots for use in
                ' a file name. The time part reads HH.mm.ss. The name carries no folder.
                sFileName = sFileName.Replace(":", ".")

                If radioButtonASF.Checked Then
                    sFileName += ".asf"
                    m_objTSESink.RecordBuffer2(MGTIMESHIFTLib.eTimeShiftFile.eTimeShiftFile_ASF_ASF, _
                                    sFileName, openFileProfile.FileName, _
                        IIf(checkBoxRecompress.Checked, 1, 0), _
                        CDbl(numericTSEOffset.Value), CDbl(numericTSEDuration.Value), m_pTSERecorder)
                    buttonTSERec.Text = "Stop Rec"
                    labelTSERec.Enabled = True
                Else
                    sFileName += ".avi"
                    m_objTSESink.RecordBuffer2(MGTIMESHIFTLib.eTimeShiftFile.eTimeShiftFile_AVI_AVI, _
                                    sFileName, "", 0, CDbl(numericTSEOffset.Value), CDbl(numericTSEDuration.Value), m_pTSERecorder)
                    buttonTSERec.Text = "Stop Rec"
                    labelTSERec.Enabled = True
                End If
            End If
        End If
    End Sub

    Private Sub checkBoxUseTime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxUseTime.CheckedChanged
        ' Clock-time mode uses the start picker and offset mode uses the offset box, so only one
        ' of them is enabled.
        dateTimeTSEStart.Enabled = checkBoxUseTime.Checked
        numericTSEOffset.Enabled = Not checkBoxUseTime.Checked
    End Sub

    ''' <summary>
    ''' Switches the window between preview only and preview plus the template panel. The current
    ''' width tells which state it is in. The arrows in the button text are swapped, and the button
    ''' is kept 10 px from the right edge. For example, a panel at X 700 with width 300 gives width
    ''' 1010 and, for a 40 px button, X 960.
    ''' </summary>
    Private Sub buttonCG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCG.Click
        If Not m_objMLCharGen Is Nothing Then
            If Me.Width > (panelTemplate.Location.X + panelTemplate.Width) Then
                Me.Width = panelPreview.Location.X + panelPreview.Width + 10
                Dim s As String = buttonCG.Text
                s = s.Replace("<<", ">>")
                buttonCG.Text = s
            Else
                Me.Width = panelTemplate.Location.X + panelTemplate.Width + 10
                Dim s As String = buttonCG.Text
                s = s.Replace(">>", "<<")
                buttonCG.Text = s
            End If
            ' move button
            Dim pt As System.Drawing.Point = buttonCG.Location
            pt.X = (Me.Width - 10) - buttonCG.Width
            buttonCG.Location = pt
        End If
    End Sub
    ''' <summary>
    ''' Lists the composition files in the folder whose names do not contain "Demo", a
    ''' case-sensitive check. It then appends "&lt;Browse&gt;" as the last item, which
    ''' buttonCGLoad_Click treats as the browse choice. Because of that item the list is never
    ''' empty, so the folder is always stored. A missing folder makes GetFiles throw to the caller.
    ''' </summary>
    Private Sub FillFileLists(ByVal _sPath As String)
        comboBoxCGDemoFile.Items.Clear()

        Dim Info As DirectoryInfo = New DirectoryInfo(_sPath)

        Dim fi As FileInfo() ' files info
        fi = Info.GetFiles("*.ml-cgc")
        For Each f As FileInfo In fi
            If f.Name.IndexOf("Demo") < 0 Then
                comboBoxCGDemoFile.Items.Add(f.Name)
            End If
        Next
        comboBoxCGDemoFile.Items.Add("<Browse>")
        If comboBoxCGDemoFile.Items.Count > 0 Then
            comboBoxCGDemoFile.SelectedIndex = 0
            m_sDemoPath = _sPath
        End If
    End Sub
    ''' <summary>
    ''' Reads the demo settings from the current user's registry. A missing key returns Nothing,
    ''' which If turns into 0, and a Nothing path compares equal to "". In demo mode, or with no
    ''' file list, the template panel and the config buttons are disabled.
    ''' </summary>
    Private Sub UpdateDemoMode()
        Dim nDemo As Integer = Fix(If(Registry.GetValue("HKEY_CURRENT_USER\Software\AlnoDex\MLCharGen", _
            "DemoMode", 0), 0))
        checkBoxCGDemo.Checked = IIf(nDemo > 0, True, False)

        Dim sPath As String = Registry.GetValue("HKEY_CURRENT_USER\Software\AlnoDex\MLCharGen", "DemoPath", "")
        If Not sPath = "" Then
            FillFileLists(sPath)
        End If

        panelTemplate.Enabled = IIf((Not checkBoxCGDemo.Checked AndAlso comboBoxCGDemoFile.Items.Count > 0), True, False)

        buttonCGConfig.Enabled = Not checkBoxCGDemo.Checked
        buttonCGShowPP.Enabled = Not checkBoxCGDemo.Checked
    End Sub
    Private Sub UpdateCheckState()
        ' Each handler re-sends its composition's current show or hide state. They ignore their
        ' arguments, so passing Nothing is enough.
        checkBoxCGLogo_CheckedChanged(Nothing, Nothing)
        checkBoxCGTitle_CheckedChanged(Nothing, Nothing)
        checkBoxCGStocks_CheckedChanged(Nothing, Nothing)
        checkBoxCGNews_CheckedChanged(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Disables every composition control, then re-enables those whose names appear among the
    ''' loaded compositions. Names must match exactly. A failure part way leaves the later controls
    ''' disabled.
    ''' </summary>
    Private Sub UpdateCompositions()
        Try
            checkBoxCGLogo.Enabled = False
            checkBoxCGTitle.Enabled = False
            checkBoxCGStocks.Enabled = False
            checkBoxCGNews.Enabled = False
            buttonCGShowBanner.Enabled = False

            Dim nCount As Integer = 0
            m_objMLCharGen.CompositionsGetCount(nCount)
            For nComp As Integer = 0 To nCount - 1
                Dim sName As String
                Dim sDescription As String
                m_objMLCharGen.CompositionsGetByIndex(nComp, sName, sDescription)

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
        Catch ex As Exception
        End Try
    End Sub
    Private Sub buttonCGShowPP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGShowPP.Click
        Try
            m_objMLCharGen.ShowPropertiesPage(Me.Handle.ToInt32)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only a user click, with the box focused, writes the registry. The assignment in
    ''' UpdateDemoMode does not write it back. The generator setup reads demo mode only at load, so
    ''' changes take effect after a restart.
    ''' </summary>
    Private Sub checkBoxCGDemo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxCGDemo.CheckedChanged
        If checkBoxCGDemo.Focused Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\AlnoDex\MLCharGen", "DemoMode", _
                IIf(checkBoxCGDemo.Checked, 1, 0))
            panelTemplate.Enabled = IIf((Not checkBoxCGDemo.Checked AndAlso comboBoxCGDemoFile.Items.Count > 0), True, False)

            buttonCGConfig.Enabled = Not checkBoxCGDemo.Checked
            buttonCGShowPP.Enabled = Not checkBoxCGDemo.Checked
            MessageBox.Show("You need restart sample for changes to have effects", "AlnoDex Live Source Demo")
        End If
    End Sub

    Private Sub buttonCGLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGLoad.Click
        Dim s As String = ""
        ' Any item but the last is a listed file inside m_sDemoPath. The last item is "<Browse>",
        ' which opens a file dialog instead. An empty path from a cancelled dialog skips loading.
        If Not comboBoxCGDemoFile.SelectedIndex = comboBoxCGDemoFile.Items.Count - 1 Then
            s = m_sDemoPath & "\" & comboBoxCGDemoFile.SelectedItem
        Else
            Dim browse As New OpenFileDialog
            browse.Filter = "AlnoDex CG Config File (*.ml-cgc)|*.ml-cgc;*.ml-cgs"
            If (browse.ShowDialog(Me) = DialogResult.OK) Then
                s = browse.FileName
            End If
        End If

        If Not s = "" Then
            Try
                m_objMLCharGen.CompositionsLoadAll(s, 0)

                ' After loading, the controls are re-enabled for the compositions now present.
                ' Each composition's show or hide state is sent again, then FormCG's lists are
                ' refreshed.
                UpdateCompositions()
                checkBoxCGLogo_CheckedChanged(sender, e)
                checkBoxCGTitle_CheckedChanged(sender, e)
                checkBoxCGStocks_CheckedChanged(sender, e)
                checkBoxCGNews_CheckedChanged(sender, e)

                m_formCG.UpdateList()
                m_formCG.UpdateCompositionsList()

            Catch ex As Exception
                MessageBox.Show("Error load configuration file:" + ex.ToString, "AlnoDex CG Demo")
            End Try
        End If
    End Sub
    Private Sub checkBoxCGLogo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxCGLogo.CheckedChanged
        Try
            Dim time As Double = CDbl(numericEnterTime.Value)
            ' The sign of the time tells show from hide. Checked sends the enter time as it is,
            ' unchecked sends it negated; 0.5 becomes -0.5. The enter time is also sent as the
            ' last argument. A failure disables the box until UpdateCompositions runs again.
            If Not checkBoxCGLogo.Checked Then time *= -1.0
            m_objMLCharGen.CompositionsDisplay("logo", "", time, 0, CDbl(numericEnterTime.Value))
        Catch ex As Exception
            checkBoxCGLogo.Enabled = False
        End Try
    End Sub
    Private Sub checkBoxCGTitle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxCGTitle.CheckedChanged
        Try
            Dim time As Double = CDbl(numericEnterTime.Value)
            If Not checkBoxCGTitle.Checked Then time *= -1.0

            Dim s As String = textBoxTitle.Text
            ' The title is wrapped as a parameter string. An empty text box sends an empty string
            ' instead.
            If Not s = "" Then
                s = "title::text='" + s + "'"
            End If

            m_objMLCharGen.CompositionsDisplay("title", s, time, 0, CDbl(numericEnterTime.Value))
        Catch ex As Exception
            checkBoxCGTitle.Enabled = False
        End Try
    End Sub
    Private Sub checkBoxCGStocks_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxCGStocks.CheckedChanged
        Try
            Dim time As Double = CDbl(numericEnterTime.Value)
            If Not checkBoxCGStocks.Checked Then time *= -1.0
            m_objMLCharGen.CompositionsDisplay("stocks-n-weather", "", time, 0, CDbl(numericEnterTime.Value))
        Catch ex As Exception
            checkBoxCGStocks.Enabled = False
        End Try
    End Sub
    Private Sub checkBoxCGNews_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxCGNews.CheckedChanged
        Try
            Dim time As Double = CDbl(numericEnterTime.Value)
            If Not checkBoxCGNews.Checked Then time *= -1.0
            m_objMLCharGen.CompositionsDisplay("news", "", time, 0, CDbl(numericEnterTime.Value))
        Catch ex As Exception
            checkBoxCGNews.Enabled = False
        End Try
    End Sub
    Private Sub buttonCGShowBanner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGShowBanner.Click
        Try
            Dim sContent As String = textBoxBannerContent.Text
            ' Line feeds become <br/>, carriage returns are dropped and tabs become <tab/>. For
            ' example, "A", CR LF, "B", tab, "C" becomes "A<br/>B<tab/>C". Unlike the other
            ' compositions, the show time goes in the fourth argument.
            sContent = sContent.Replace(ControlChars.Lf, "<br/>")
            sContent = sContent.Replace(ControlChars.Cr, "")
            sContent = sContent.Replace(ControlChars.Tab, "<tab/>")
            Dim s As String = "banner-title::text='" + textBoxBannerTitle.Text + "' banner-content::text='" + _
            sContent + "'"

            m_objMLCharGen.CompositionsDisplay("banner", s, CDbl(numericEnterTime.Value), CDbl(numericShowTime.Value), _
            CDbl(numericEnterTime.Value))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub buttonCGChangeTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGChangeTitle.Click
        ' Resends the title composition with the current text and the current show or hide state.
        checkBoxCGTitle_CheckedChanged(sender, e)
    End Sub

    Private Sub buttonCGBrowseWeather_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGBrowseWeather.Click
        Dim browse As New OpenFileDialog
        browse.InitialDirectory = m_sDemoPath
        browse.Filter = "Text Files (*.txt)|*.txt"

        If (browse.ShowDialog(Me) = DialogResult.OK) Then

            Try
                Dim time As Double = CDbl(numericEnterTime.Value)
                ' The weather file belongs to the stocks composition, so the stocks check box
                ' decides show or hide. The chosen file path goes into the parameter string.
                If Not checkBoxCGStocks.Checked Then time *= -1.0

                Dim s As String = "weather::content='" + browse.FileName + "'"

                m_objMLCharGen.CompositionsDisplay("stocks-n-weather", s, time, 0, CDbl(numericEnterTime.Value))
            Catch ex As Exception
                checkBoxCGStocks.Enabled = False
            End Try

        End If

    End Sub

    Private Sub buttonCGBrowseStocks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGBrowseStocks.Click
        Dim browse As New OpenFileDialog
        browse.InitialDirectory = m_sDemoPath
        browse.Filter = "Text Files (*.txt)|*.txt"

        If (browse.ShowDialog(Me) = DialogResult.OK) Then

            Try
                Dim time As Double = CDbl(numericEnterTime.Value)
                ' Same as the weather handler, but the path goes to the stocks part of the
                ' composition.
                If Not checkBoxCGStocks.Checked Then time *= -1.0

                Dim s As String = "stocks::content='" + browse.FileName + "'"

                m_objMLCharGen.CompositionsDisplay("stocks-n-weather", s, time, 0, CDbl(numericEnterTime.Value))
            Catch ex As Exception
                checkBoxCGStocks.Enabled = False
            End Try

        End If
    End Sub

    Private Sub buttonCGBrowseNews_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGBrowseNews.Click
        Dim browse As New OpenFileDialog
        browse.InitialDirectory = m_sDemoPath
        browse.Filter = "Text Files (*.txt)|*.txt"

        If (browse.ShowDialog(Me) = DialogResult.OK) Then

            Try
                Dim time As Double = CDbl(numericEnterTime.Value)
                ' The news check box decides show or hide, and the chosen file path becomes the
                ' news content.
                If Not checkBoxCGNews.Checked Then time *= -1.0

                Dim s As String = "news::content='" + browse.FileName + "'"

                m_objMLCharGen.CompositionsDisplay("news", s, time, 0, CDbl(numericEnterTime.Value))
            Catch ex As Exception
                checkBoxCGNews.Enabled = False
            End Try

        End If
    End Sub

    Private Sub buttonCGConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGConfig.Click
        m_formCG.m_pMLCharGen = m_objMLCharGen
        ' Hiding and then showing with this form as owner brings the window up again even when it
        ' is already open. Its lists are then refreshed from the generator.
        m_formCG.Hide()
        m_formCG.Show(Me)
        m_formCG.UpdateList()
        m_formCG.UpdateCompositionsList()
    End Sub

#End Region

End Class

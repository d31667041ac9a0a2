Imports MGLIVESOURCELib
Imports Microsoft.Win32

' 009 MGLiveSource Demo (VB), driven through its real Form1 as Sub Main creates it.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Registry key that the constructor and Dispose both reset. DemoMode becomes 0 and DemoPath
    ''' becomes the template folder, so each test starts from the same character-generator settings.
    ''' It is the second entry of s_arrKeys. The template-folder test deletes it by cutting a
    ''' leading "HKEY_CURRENT_USER\" off by length, so it only works for a key under that hive.
    ''' </summary>
    Shared ReadOnly c_sCGKey As String = MLCHARGENLib.CoMLCharGenClass.s_arrKeys(1)
    ''' <summary>
    ''' Stays Nothing until Start runs, which is why Dispose checks it. Start overwrites it without
    ''' closing the old form, so a test that starts twice closes and disposes the first form itself.
    ''' </summary>
    Private m_form As MGLiveSourceDemo.Form1

    Public Sub New()
        Ui.DefaultHardware()
        ' Runs the type initializer of CoMLCharGenClass before its TemplatesFolder is read just
        ' below. If the initializer has already run, RunClassConstructor does nothing.
        System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(MLCHARGENLib.CoMLCharGenClass).TypeHandle)
        ' Baseline that the character-generator tests build on: with DemoPath at the template
        ' folder, the template combo is expected to list "Broadcast.ml-cgc".
        Registry.SetValue(c_sCGKey, "DemoMode", 0)
        Registry.SetValue(c_sCGKey, "DemoPath", MLCHARGENLib.CoMLCharGenClass.TemplatesFolder)
    End Sub

    ''' <summary>
    ''' The form is closed and disposed first. Then the same registry values as the constructor are
    ''' written again, which undoes tests that repoint DemoPath or delete the key. Registry.SetValue
    ''' recreates a deleted key.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If m_form IsNot Nothing Then
            m_form.Close()
            m_form.Dispose()
        End If
        Registry.SetValue(c_sCGKey, "DemoMode", 0)
        Registry.SetValue(c_sCGKey, "DemoPath", MLCHARGENLib.CoMLCharGenClass.TemplatesFolder)
        Ui.DefaultHardware()
    End Sub

    ''' <summary>
    ''' Stores the form as well as returning it, because Ctl, Click, Obj and Live all read m_form.
    ''' Every test has to call this before any of them.
    ''' </summary>
    Private Function Start() As MGLiveSourceDemo.Form1
        m_form = Ui.Show(New MGLiveSourceDemo.Form1())
        Return m_form
    End Function

    ''' <summary>
    ''' Looks up by control name within m_form, so it has no target before Start has set the field.
    ''' </summary>
    Private Function Ctl(Of T As Control)(ByVal sName As String) As T
        Return Ui.Find(Of T)(m_form, sName)
    End Function

    Private Sub Click(ByVal sName As String)
        Ctl(Of Button)(sName).PerformClick()
    End Sub

    ''' <summary>
    ''' Gives tests access to the form's own component objects, such as m_objWMVSink or
    ''' m_objDVCapture, which they check directly instead of only through controls.
    ''' </summary>
    Private Function Obj(Of T)(ByVal sName As String) As T
        Return Ui.Field(Of T)(m_form, sName)
    End Function

    ''' <summary>
    ''' Read again on every access, so after a second Start it returns the new form's source rather
    ''' than the closed one's.
    ''' </summary>
    Private ReadOnly Property Live As CoMGLiveSourceClass
        Get
            Return Obj(Of CoMGLiveSourceClass)("m_objMGLiveSource")
        End Get
    End Property

    ''' <summary>
    ''' The device name comes back through the first argument of GetDevice. It starts as Nothing, so
    ''' a call that fills nothing returns Nothing.
    ''' </summary>
    Private Shared Function Device(ByVal live As CoMGLiveSourceClass, ByVal eType As eMGDeviceType) As String
        Dim sName As String = Nothing
        live.GetDevice(sName, eType)
        Return sName
    End Function

    ''' <summary>Inits the source; with bCapture the next file dialog gets a new file of that extension.</summary>
    Private Function InitSource(Optional ByVal sExt As String = Nothing) As String
        Click("buttonInit")
        ' With no extension only the init happens and no file answer is queued. The streaming,
        ' still-frame and preview tests rely on this.
        If sExt Is Nothing Then Return Nothing
        ' The capture file sits in the same folder as the test clip and is named "capture" plus
        ' the extension; for example, ".avi" gives capture.avi. The record tests later compare the
        ' capture object's file list with this exact path.
        Dim sFile As String = Path.Combine(Path.GetDirectoryName(Ui.DataFile("clip1.mpg")), "capture" & sExt)
        Ui.AnswerFile(sFile)
        Return sFile
    End Function

    <Fact>
    Public Sub Devices_LineFormatsAndCustomFormat_AreApplied()
        Start()
        Dim vid As ComboBox = Ctl(Of ComboBox)("comboVidDevice")
        ' The default hardware has two video devices. Choosing the second (index 1) refills
        ' comboInput with that card's two lines, SDI and HDMI.
        Assert.Equal(New String() {"USB Video Capture", "HD Capture Card"}, Ui.Texts(vid.Items))
        vid.SelectedIndex = 1
        Assert.Equal(New String() {"SDI", "HDMI"}, Ui.Texts(Ctl(Of ComboBox)("comboInput").Items))
        Ctl(Of ComboBox)("comboInput").SelectedIndex = 1
        Ctl(Of ComboBox)("comboAudDevice").SelectedIndex = 1
        Ctl(Of ComboBox)("comboFormatAud").SelectedIndex = 2
        Assert.Equal("HD Capture Card", Device(Live, eMGDeviceType.mgVideoCaptureDevice))
        Assert.Equal(1, Live.CurrentLine(eMGDeviceType.mgVideoCaptureDevice))

        ' "<Custom Format>" chosen by the user opens FormFormat with the current format; OK sets it.
        ' Opened again, it lists the colour formats once, the one now set first.
        Dim fmt As ComboBox = Ctl(Of ComboBox)("comboFormatVid")
        ' "<Custom Format>" is always the last item, which is why the loop below selects it by
        ' Items.Count - 1.
        Assert.Equal("<Custom Format>", fmt.Items(fmt.Items.Count - 1))
        ' Each dialog opening adds two entries: the colour-format count, then the selected format.
        ' Entries 0 and 1 come from the first opening, and entries 2 and 3 from the second.
        Dim arrSeen As New List(Of Object)
        ' The timer is started just before the selection that opens FormFormat. It stops itself as
        ' soon as it finds the dialog visible, so each opening is filled and confirmed exactly
        ' once.
        Dim timer As New Timer()
        timer.Interval = 50
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If TypeOf f Is MGLiveSourceDemo.FormFormat AndAlso f.Visible Then
                                           timer.Stop()
                                           Dim fcc As ComboBox = Ui.Find(Of ComboBox)(f, "comboFCC")
                                           arrSeen.Add(fcc.Items.Count)
                                           arrSeen.Add(fcc.SelectedItem)
                                           ' The entry count tells the openings apart. On the
                                           ' first opening, after its two adds, the width shown
                                           ' must still be the device's 720. On the second opening
                                           ' it must be the 640 confirmed the first time.
                                           Assert.Equal(If(arrSeen.Count = 2, 720D, 640D), Ui.Find(Of NumericUpDown)(f, "numericWidth").Value)
                                           ' Each opening sets 640x360 RGB24 and presses OK. These
                                           ' are the values checked on the source after the loop
                                           ' and again after init.
                                           Ui.Find(Of NumericUpDown)(f, "numericWidth").Value = 640
                                           Ui.Find(Of NumericUpDown)(f, "numericHeigh").Value = 360
                                           fcc.SelectedItem = eMGFCC.MGFCC_RGB24
                                           Ui.Find(Of Button)(f, "buttonOk").PerformClick()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        ' Two openings: the first sets the custom format, and the second checks the list it offers
        ' when reopened.
        For nOpen As Integer = 1 To 2
            m_form.Activate()
            fmt.Focus()
            ' Going back to index 0 first makes the jump to the last item a real change on both
            ' passes. Assigning the same index twice would not raise SelectedIndexChanged again.
            fmt.SelectedIndex = 0
            timer.Start()
            fmt.SelectedIndex = fmt.Items.Count - 1
        Next
        ' The timer is stopped by its own handler and only disposed here, after both dialogs have
        ' closed.
        timer.Dispose()
        Assert.Empty(Ui.Messages)
        ' A count of 10 at both openings shows the colour list is not duplicated on reopening.
        ' Entry 3, the selection at the second opening, is the RGB24 that the first opening
        ' confirmed.
        Assert.Equal(New Object() {10, 10, eMGFCC.MGFCC_RGB24}, New Object() {arrSeen(0), arrSeen(2), arrSeen(3)})
        ' After a custom format, the listed-format index reads -1 while the width already reads
        ' 640, before any init.
        Assert.Equal(-1, Live.CurrentFormat(eMGDeviceType.mgVideoCaptureDevice))
        Assert.Equal(640, Live.CurrentVideoProps.nWidth)

        ' Init keeps the custom size (height 360) together with the audio device and the audio
        ' format index 2 chosen at the start.
        Click("buttonInit")
        Assert.Empty(Ui.Messages)
        Assert.Equal(360, Live.CurrentVideoProps.nHeight)
        Assert.Equal("HD Capture Card Audio", Device(Live, eMGDeviceType.mgAudioCaptureDevice))
        Assert.Equal(2, Live.CurrentFormat(eMGDeviceType.mgAudioCaptureDevice))
    End Sub

    <Fact>
    Public Sub InitClose_LockAndUnlockDeviceControls()
        Start()
        Click("buttonInit")
        Assert.True(Live.IsStarted)
        ' The panel handle is compared as Int32, the form in which the source reports its Window.
        Assert.Equal(Ctl(Of Panel)("panelPreview").Handle.ToInt32(), Live.Window)
        ' While the source is started, device choice and init are locked and the capture group is
        ' open. Close re-enables device choice and init.
        Assert.False(Ctl(Of ComboBox)("comboVidDevice").Enabled)
        Assert.False(Ctl(Of Button)("buttonInit").Enabled)
        Assert.True(Ctl(Of GroupBox)("groupBoxCapture").Enabled)
        Click("buttonClose")
        Assert.False(Live.IsInit)
        Assert.True(Ctl(Of ComboBox)("comboVidDevice").Enabled)
        Assert.True(Ctl(Of Button)("buttonInit").Enabled)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub SaveLoadConfig_RestoresDeviceAndLineAndInits()
        Start()
        Ctl(Of ComboBox)("comboVidDevice").SelectedIndex = 1
        Ctl(Of ComboBox)("comboInput").SelectedIndex = 1
        ' The config file sits beside the test data with the .ml-live extension, and the load step
        ' later reads the same path.
        Dim sFile As String = Path.Combine(Path.GetDirectoryName(Ui.DataFile("clip1.mpg")), "source.ml-live")
        Ui.AnswerFile(sFile)
        Click("buttonSave")
        Assert.True(File.Exists(sFile))
        ' A file that can't be written is reported.
        Ui.AnswerFile(Path.Combine(Path.GetDirectoryName(sFile), New String("x"c, 300) & ".ml-live"))
        Click("buttonSave")
        Assert.StartsWith("Error save config", Ui.LastMessage)
        ' Cleared so that the last Assert.Empty covers only the device change and the load.
        Ui.Messages.Clear()
        ' Switching back to the first device first means the load has to restore the saved card,
        ' not just leave the current one selected.
        Ctl(Of ComboBox)("comboVidDevice").SelectedIndex = 0
        Assert.Equal("USB Video Capture", Device(Live, eMGDeviceType.mgVideoCaptureDevice))

        Ui.AnswerFile(sFile)
        ' Loading restores both the combo texts and the line, and also starts the source, as
        ' IsStarted shows.
        Click("buttonLoad")
        Assert.Equal("HD Capture Card", Ctl(Of ComboBox)("comboVidDevice").Text)
        Assert.Equal("HDMI", Ctl(Of ComboBox)("comboInput").Text)
        Assert.True(Live.IsStarted)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub VirtualSources_RegisterAndUnregister()
        Start()
        Dim check As CheckBox = Ctl(Of CheckBox)("checkRegisterVSources")
        check.Checked = True
        ' Registering exposes the single name "MGLive". Unchecking leaves RegisteredSources as
        ' Nothing, not an empty string.
        Assert.Equal("MGLive", Live.RegisteredSources)
        check.Checked = False
        Assert.Null(Live.RegisteredSources)
    End Sub

    <Fact>
    Public Sub WmvStreaming_HttpAndPush_StartShowsLabel_Stop()
        Start()
        InitSource()
        ' Once the source is initialized the codec list has three entries, and the audio format
        ' shows its default text.
        Assert.Equal(3, Ctl(Of ComboBox)("comboVidCodec").Items.Count)
        Assert.Equal("128 kbps, 48 kHz, stereo CBR", Ctl(Of ComboBox)("comboAudFormat").Text)
        Ctl(Of ComboBox)("comboVidCodec").SelectedIndex = 1
        ' The bitrate box is in kbps: 300 arrives in the sink as 300 * 1024 = 307200.
        Ctl(Of NumericUpDown)("numericBitrate").Value = 300
        Ctl(Of CheckBox)("checkBoxHTTP").Checked = True
        Ctl(Of NumericUpDown)("numericPort").Value = 8090
        Ctl(Of CheckBox)("checkBoxMMS").Checked = True
        Ctl(Of TextBox)("textServerURL").Text = "http://server:8080/live"
        Click("buttonStart")
        Assert.Empty(Ui.Messages)
        Dim sink = Obj(Of MLCAPTUREASFLib.CoMLCaptureASFClass)("m_objWMVSink")
        Assert.True(sink.IsStarted)
        ' The WMV sink is fed by the same live-source object the form holds, not a copy.
        Assert.Same(Live, sink.Source)
        Assert.Equal("Windows Media Video 8", sink.Props.bsVideoCodecName)
        Assert.Equal(300 * 1024, sink.Props.nBitrate)
        Assert.Equal(8090, sink.Publish.nHTTPPort)
        Assert.Equal("http://server:8080/live", sink.Publish.bsServerURL)
        Assert.True(Ctl(Of Label)("labelRec").Visible)
        Assert.Equal("WMV Streaming", Ctl(Of Label)("labelRec").Text)
        Click("buttonStop")
        Assert.False(sink.IsStarted)
        Assert.False(Ctl(Of Label)("labelRec").Visible)
        ' A cancelled profile leaves the codec controls on; a chosen one turns them off.
        Ctl(Of CheckBox)("checkBoxProfile").Checked = True
        Assert.False(Ctl(Of CheckBox)("checkBoxProfile").Checked)
        Assert.True(Ctl(Of ComboBox)("comboVidCodec").Enabled)
        Dim sProfile As String = Path.Combine(Path.GetDirectoryName(Ui.DataFile("clip1.mpg")), "live.prx")
        ' Any content works here: the test only checks that choosing this profile disables
        ' comboVidCodec.
        File.WriteAllText(sProfile, "<profile/>")
        Ui.AnswerFile(sProfile)
        Ctl(Of CheckBox)("checkBoxProfile").Checked = True
        Assert.False(Ctl(Of ComboBox)("comboVidCodec").Enabled)
    End Sub

    <Fact>
    Public Sub RecordDV_EncodeTypeFileSwitchStop()
        Start()
        Dim sFile As String = InitSource(".avi")
        ' DV is the capture type selected by default, checked before any option button is touched.
        Assert.True(Ctl(Of RadioButton)("OptionDV").Checked)
        ' Codec index 2 is the one that reaches the DV capture object as the ML DV25 encode type.
        Ctl(Of ComboBox)("comboVidCodecCap").SelectedIndex = 2
        Click("buttonStartCap")
        Assert.Empty(Ui.Messages)
        Dim dv = Obj(Of DVCAPTURELib.CoDVFileCaptureClass)("m_objDVCapture")
        Assert.True(dv.IsStarted)
        Assert.Equal(DVCAPTURELib.eDVEncodeType.DVCAPTURELib_DV_ENCODE_TYPE_ML_DV25, dv.EncodeType)
        Assert.True(Ctl(Of Label)("labelCapturing").Visible)
        Click("buttonSwitchCap")
        Click("buttonStopCap")
        Assert.False(dv.IsStarted)
        ' One switch gives two files: the original, then the same name with _001 before the
        ' extension. For example, capture.avi is followed by capture_001.avi. ChangeExtension with
        ' Nothing removes ".avi" before the suffix is added.
        Assert.Equal(New String() {sFile, Path.ChangeExtension(sFile, Nothing) & "_001.avi"}, dv.Files)
        Assert.True(File.Exists(dv.Files(1)))
        Assert.False(Ctl(Of Label)("labelCapturing").Visible)
    End Sub

    <Fact>
    Public Sub RecordASF_CodecsFormatRate_WritesFile()
        Start()
        Dim sFile As String = InitSource(".wmv")
        Ctl(Of RadioButton)("OptionASF").Checked = True
        ' Choosing the second audio codec refills the format list with two mono voice formats.
        Ctl(Of ComboBox)("comboAudCodecCap").SelectedIndex = 1
        Assert.Equal(New String() {"20 kbps, 22 kHz, mono CBR", "16 kbps, 16 kHz, mono CBR"}, Ui.Texts(Ctl(Of ComboBox)("comboAudFormatCap").Items))
        ' 700 kbps arrives as 700 * 1024 = 716800.
        Ctl(Of NumericUpDown)("numericRateCap").Value = 700
        Click("buttonStartCap")
        Assert.Empty(Ui.Messages)
        Dim asf = Obj(Of MLCAPTUREASFLib.CoMLCaptureASFClass)("m_objASFCapture")
        Assert.True(asf.IsStarted)
        Assert.Equal("Windows Media Audio Voice 9", asf.Props.bsAudioCodecName)
        Assert.Equal(700 * 1024, asf.Props.nBitrate)
        Click("buttonStopCap")
        ' Reading the capture file back shows the chosen audio codec got as far as what was
        ' written.
        Assert.Contains("audio=Windows Media Audio Voice 9", File.ReadAllText(sFile))
    End Sub

    <Fact>
    Public Sub RecordAVI_UncompressedAudio_StartsCapture()
        Start()
        Dim sFile As String = InitSource(".avi")
        Ctl(Of RadioButton)("OptionAVI").Checked = True
        ' The AVI default "<Uncompressed>" reaches the capture object as an empty codec name,
        ' while format index 1 is passed through as is.
        Assert.Equal("<Uncompressed>", Ctl(Of ComboBox)("comboAudCodecCap").Text)
        Ctl(Of ComboBox)("comboAudFormatCap").SelectedIndex = 1
        Click("buttonStartCap")
        Assert.Empty(Ui.Messages)
        Dim avi = Obj(Of AVICAPTURELib.CoAVICaptureClass)("m_objAVICapture")
        Assert.True(avi.IsStarted)
        Assert.Equal("", avi.AudioCodec)
        Assert.Equal(1, avi.AudioFormat)
        Click("buttonStopCap")
        ' An AVI file starts with the RIFF container signature.
        Assert.StartsWith("RIFF", File.ReadAllText(sFile))
    End Sub

    <Fact>
    Public Sub RecordMpeg_FormatCodecsPropertyPageFileSwitchStop()
        Start()
        Dim sFile As String = InitSource(".mp4")
        Ctl(Of RadioButton)("OptionMpeg").Checked = True
        Dim formats As ComboBox = Ctl(Of ComboBox)("comboBoxCapFormat")
        ' FindStringExact finds MP4 wherever it sits in the list. With MP4 chosen, only H.264 is
        ' offered.
        formats.SelectedIndex = formats.FindStringExact("MP4")
        Assert.Equal(New String() {"H.264"}, Ui.Texts(Ctl(Of ComboBox)("comboVidCodecCap").Items))
        Dim mg = Obj(Of MGCAPTURELib.CoMGCaptureClass)("m_objMGCapture")
        Click("buttonMuxProps")
        ' The mux properties button opens the mux filter's page, which the capture object records
        ' as LastPropertyPage.
        Assert.Equal(MGCAPTURELib.eMGC_Type.MOBLIN_MUX_FILTER, mg.LastPropertyPage)
        Click("buttonStartCap")
        Assert.Empty(Ui.Messages)
        Assert.Same(Live, mg.Source)
        Click("buttonSwitchCap")
        Click("buttonStopCap")
        ' As with DV, a switch adds a second file named with _001, for example capture.mp4 and
        ' then capture_001.mp4.
        Assert.Equal(New String() {sFile, Path.ChangeExtension(sFile, Nothing) & "_001.mp4"}, mg.FilesWritten)
        Assert.Contains("format=MP4", File.ReadAllText(sFile))
    End Sub

    <Fact>
    Public Sub StillFrame_NoFrame_SavesNothing()
        Start()
        InitSource()
        Click("buttonBitmap")
        ' The click still asks the source for one frame, but with no frame available nothing is
        ' saved and no message appears.
        Assert.Equal(1, Live.FramesCaptured)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub Preview_GainVuQualityAndGrabberLabels()
        Start()
        InitSource()
        ' Toggling whatever the starting state is makes the assertion check that the change
        ' reaches the source, not a default value.
        Ctl(Of CheckBox)("checkKeepAspect").Checked = Not Ctl(Of CheckBox)("checkKeepAspect").Checked
        Assert.Equal(Ctl(Of CheckBox)("checkKeepAspect").Checked, Live.AspectKept)
        Ctl(Of CheckBox)("checkBoxVideo").Checked = False
        Assert.False(Live.VideoEnabled)
        Ctl(Of CheckBox)("checkBoxVideo").Checked = True
        Dim left As TrackBar = Ctl(Of TrackBar)("trackBarLeft")
        left.Value = 10
        ' Setting Value raises ValueChanged but not Scroll. Invoking the protected OnScroll
        ' through reflection raises Scroll as a user's drag would.
        GetType(TrackBar).GetMethod("OnScroll", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(left, New Object() {EventArgs.Empty})
        ' Slider value 10 becomes a gain of 10.0 on channel 0.
        Assert.Equal(10.0, Live.Gain(0))
        ' These labels are waited on rather than read at once. Their texts are matched by prefix
        ' only, so the figures after it may vary.
        Assert.True(Ui.Until(Function() Ctl(Of Label)("labelLevelLeft").Width = 200))
        Assert.True(Ui.Until(Function() Ctl(Of Label)("labelVidQ").Text.StartsWith("Video:  Rate: 25.00")))
        Assert.True(Ui.Until(Function() Ctl(Of Label)("labelAudQ").Text.StartsWith("Audio:  Buffer: 200 msec")))
        Assert.True(Ui.Until(Function() Ctl(Of Label)("labelVidGrabber").Text.StartsWith("Video grabber: ")))
        Assert.True(Ui.Until(Function() Ctl(Of Label)("labelAudGrabber").Text.StartsWith("Audio grabber: ")))
    End Sub

    <Fact>
    Public Sub CharacterGenerator_PanelTemplatesLogoAndFormCG()
        Start()
        Dim cg = Obj(Of MLCHARGENLib.CoMLCharGenClass)("m_objMLCharGen")
        ' The character generator is among the source's filters as soon as the form starts, before
        ' any init.
        Assert.Contains(cg, Live.Filters)
        Dim button As Button = Ctl(Of Button)("buttonCG")
        Assert.True(button.Enabled)
        button.PerformClick()
        ' The "<<" in the button text marks the CG panel as expanded.
        Assert.Equal("CG Config <<", button.Text)
        Dim files As ComboBox = Ctl(Of ComboBox)("comboBoxCGDemoFile")
        ' The template folder holds one template, listed before the "<Browse>" entry.
        Assert.Equal(New String() {"Broadcast.ml-cgc", "<Browse>"}, Ui.Texts(files.Items))
        Click("buttonCGLoad")
        Assert.Empty(Ui.Messages)
        Ctl(Of CheckBox)("checkBoxCGLogo").Checked = True
        Ctl(Of TextBox)("textBoxTitle").Text = "Evening news"
        Ctl(Of CheckBox)("checkBoxCGTitle").Checked = True
        Assert.True(cg.IsShown("logo") AndAlso cg.IsShown("title"))
        ' The title box text goes into the title item's title::text property.
        Assert.Equal("Evening news", cg.ItemProp("title", "title::text"))
        Click("buttonCGConfig")
        Assert.True(Obj(Of FormCG)("m_formCG").Visible)
    End Sub

    <Fact>
    Public Sub CharacterGenerator_TemplateWithoutLogo_DisablesOnlyLogo()
        Start()
        Dim sFile As String = Path.Combine(Path.GetDirectoryName(Ui.DataFile("clip1.mpg")), "title.ml-cgc")
        ' A template with only a title section. Index 1 is "<Browse>", so the file answered next
        ' is the one loaded.
        File.WriteAllLines(sFile, New String() {"[title]", "title::text=Title"})
        Ctl(Of ComboBox)("comboBoxCGDemoFile").SelectedIndex = 1
        Ui.AnswerFile(sFile)
        Click("buttonCGLoad")
        ' With no logo item in the template, only the logo box is disabled; the title box stays
        ' enabled.
        Assert.False(Ctl(Of CheckBox)("checkBoxCGLogo").Enabled)
        Assert.True(Ctl(Of CheckBox)("checkBoxCGTitle").Enabled)
    End Sub

    <Fact>
    Public Sub NoVideoDevice_IsReported_InitStaysClosed()
        ' Hardware with a single audio device and no video device.
        Ui.Hardware("audio|Line In (Audio Capture)|Line")
        Start()
        Assert.Contains("No video capture device available", Ui.Messages)
        Assert.Equal(0, Ctl(Of ComboBox)("comboVidDevice").Items.Count)
        Click("buttonInit")
        ' Init with no video device fails, naming an empty device, and leaves buttonInit enabled
        ' so it can be tried again.
        Assert.StartsWith("Error select '' video device", Ui.LastMessage)
        Assert.False(Live.IsInit)
        Assert.True(Ctl(Of Button)("buttonInit").Enabled)
    End Sub

    <Fact>
    Public Sub TemplateFolderOrRegistryKeyAbsent_LeavesTemplatesClosed()
        ' A DemoPath that points to a missing folder disables the CG button.
        Registry.SetValue(c_sCGKey, "DemoPath", "/nonexistent/templates")
        Start()
        Assert.False(Ctl(Of Button)("buttonCG").Enabled)
        ' Closed here because the next Start replaces m_form, and Dispose only closes whatever
        ' form is current.
        m_form.Close()
        m_form.Dispose()

        ' DeleteSubKeyTree with False as its second argument does not throw if the key is already
        ' gone. The subkey path is the full key without its hive prefix.
        Registry.CurrentUser.DeleteSubKeyTree(c_sCGKey.Substring("HKEY_CURRENT_USER\".Length), False)
        Start()
        ' With the key gone, the template list stays empty and the template panel stays disabled.
        Assert.Empty(Ctl(Of ComboBox)("comboBoxCGDemoFile").Items)
        Assert.False(Ctl(Of Panel)("panelTemplate").Enabled)
    End Sub
End Class

Imports System.Reflection
Imports MGLIVESOURCELib
Imports MGTIMESHIFTLib
Imports Microsoft.Win32

' 006 MGLiveSource TSE (VB), driven through its real Form1 as Sub Main creates it.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' The same second s_arrKeys entry as the demo tests, reset in both the constructor and
    ''' Dispose, so deleting or repointing it in one test does not carry over.
    ''' </summary>
    Shared ReadOnly c_sCGKey As String = MLCHARGENLib.CoMLCharGenClass.s_arrKeys(1)
    ''' <summary>
    ''' Nothing until Start runs. The missing-key test starts twice and closes the first form
    ''' itself.
    ''' </summary>
    Private m_form As Global.MGLiveSourceTseVB.MGLiveSourceTSE.Form1

    Public Sub New()
        Ui.DefaultHardware()
        ' Runs the CoMLCharGenClass type initializer before TemplatesFolder is read below. This
        ' has no effect if it already ran.
        System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(MLCHARGENLib.CoMLCharGenClass).TypeHandle)
        Registry.SetValue(c_sCGKey, "DemoMode", 0)
        Registry.SetValue(c_sCGKey, "DemoPath", MLCHARGENLib.CoMLCharGenClass.TemplatesFolder)
    End Sub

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
    ''' Only stores the form. Tests reach it through m_form and the properties below.
    ''' </summary>
    Private Sub Start()
        m_form = Ui.Show(New Global.MGLiveSourceTseVB.MGLiveSourceTSE.Form1())
    End Sub

    Private Function Ctl(Of T As Control)(ByVal sName As String) As T
        Return Ui.Find(Of T)(m_form, sName)
    End Function

    Private Sub Click(ByVal sName As String)
        Ctl(Of Button)(sName).PerformClick()
    End Sub

    ''' <summary>
    ''' Each of these properties reads the current form's field on every access, so it follows
    ''' m_form when a test starts a second form.
    ''' </summary>
    Private ReadOnly Property Live As CoMGLiveSourceClass
        Get
            Return Ui.Field(Of CoMGLiveSourceClass)(m_form, "m_objMGLiveSource")
        End Get
    End Property

    Private ReadOnly Property Sink As CoTSESinkClass
        Get
            Return Ui.Field(Of CoTSESink)(m_form, "m_objTSESink")
        End Get
    End Property

    Private ReadOnly Property CG As MLCHARGENLib.CoMLCharGenClass
        Get
            Return Ui.Field(Of MLCHARGENLib.CoMLCharGenClass)(m_form, "m_objMLCharGen")
        End Get
    End Property

    Private Shared Function Device(ByVal live As CoMGLiveSourceClass, ByVal eType As eMGDeviceType) As String
        ' The name comes back through the first argument. It stays Nothing if the call fills
        ' nothing.
        Dim sName As String = Nothing
        live.GetDevice(sName, eType)
        Return sName
    End Function

    ''' <summary>Inits the source and starts the buffer into a new .ml-tse file; waits for a second of buffer.</summary>
    Private Function StartBuffer() As String
        ' Init has to come first: the buffer start uses the live source, and the file answer
        ' queued just after is for buttonStart.
        Click("buttonInit")
        Dim sFile As String = Path.Combine(Path.GetDirectoryName(Ui.DataFile("clip1.mpg")), "buffer.ml-tse")
        Ui.AnswerFile(sFile)
        Click("buttonStart")
        ' GetRecordedDuration returns the duration through its argument, re-read on each poll
        ' until it passes 1.2 seconds. The offsets of 0.5 to 1 second used later fall inside this
        ' buffer.
        Dim dblDur As Double = 0
        Assert.True(Ui.Until(Function()
                                 Sink.GetRecordedDuration(dblDur)
                                 Return dblDur > 1.2
                             End Function))
        Return sFile
    End Function

    <Fact>
    Public Sub PickDevices_LineFormatsAndBackupAudio_AreAppliedAtInit()
        Start()
        Dim vid As ComboBox = Ctl(Of ComboBox)("comboVidDevice")
        Assert.Equal(New String() {"USB Video Capture", "HD Capture Card"}, Ui.Texts(vid.Items))
        vid.SelectedIndex = 1
        Assert.Equal(New String() {"SDI", "HDMI"}, Ui.Texts(Ctl(Of ComboBox)("comboInput").Items))
        Ctl(Of ComboBox)("comboInput").SelectedIndex = 1
        Ctl(Of ComboBox)("comboFormatVid").SelectedIndex = 2
        Ctl(Of ComboBox)("comboAudDevice").SelectedIndex = 1
        Ctl(Of ComboBox)("comboFormatAud").SelectedIndex = 1
        ' After the second audio device is picked, the first backup audio combo already shows that
        ' same device. Index 0 of the third combo is "Line In (Audio Capture)".
        Assert.Equal("HD Capture Card Audio", Ctl(Of ComboBox)("comboAudDevice2").Text)
        Ctl(Of ComboBox)("comboAudDevice3").SelectedIndex = 0

        ' Nothing is checked before init. Afterwards, video format index 2 gives width 1920 and
        ' audio format index 1 is applied.
        Click("buttonInit")
        Assert.Empty(Ui.Messages)
        Assert.Equal("HD Capture Card", Device(Live, eMGDeviceType.eMGDeviceType_VFW))
        Assert.Equal(1, Live.CurrentLine(eMGDeviceType.eMGDeviceType_VFW))
        Assert.Equal(1920, Live.CurrentVideoProps.nWidth)
        Assert.Equal("HD Capture Card Audio", Device(Live, eMGDeviceType.eMGDeviceType_DSound))
        Assert.Equal(1, Live.CurrentFormat(eMGDeviceType.eMGDeviceType_DSound))
        Assert.Equal("HD Capture Card Audio", Device(Live, eMGDeviceType.eMGDeviceType_DSound2))
        Assert.Equal("Line In (Audio Capture)", Device(Live, eMGDeviceType.eMGDeviceType_DSound3))
    End Sub

    <Fact>
    Public Sub OpenClose_StartsPreviewWithSwitches_AndCloses()
        Start()
        Click("buttonInit")
        Assert.True(Live.IsStarted)
        Assert.Equal(Ctl(Of Panel)("panelPreview").Handle.ToInt32(), Live.Window)
        ' CType to Object lets Assert.Contains match the element type of the Filters collection.
        Assert.Contains(CType(CG, Object), Live.Filters)
        ' Init connects the time-shift sink to the live source, and close sets its Source back to
        ' Nothing.
        Assert.Same(Live, Sink.Source)
        Assert.True(Ctl(Of Panel)("panelTSE").Enabled)
        Assert.False(Ctl(Of Button)("buttonInit").Enabled)
        ' The video and audio boxes act on the running source at once, without re-init.
        Ctl(Of CheckBox)("checkBoxVideo").Checked = False
        Ctl(Of CheckBox)("checkBoxAudio").Checked = True
        Assert.False(Live.VideoEnabled)
        Assert.True(Live.AudioEnabled)

        Click("buttonClose")
        Assert.False(Live.IsInit)
        Assert.Null(Sink.Source)
        Assert.True(Ctl(Of Button)("buttonInit").Enabled)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub Buffer_CodecRateMemoryStorage_StartWritesFileAndBannerShowsRange()
        Start()
        Dim codec As ComboBox = Ctl(Of ComboBox)("comboVidCodec")
        ' The codec starts as uncompressed. The WMVideo9 encoder is found by its exact text,
        ' wherever it is listed.
        Assert.Equal("<Uncompressed>", codec.Text)
        codec.SelectedIndex = codec.FindStringExact("WMVideo9 Encoder DMO")
        ' Units as the sink receives them: rate 2000 kbps becomes 2000 * 1024 = 2048000. Memory 20
        ' MB becomes 20 * 1024 * 1024 = 20971520 bytes. Max size 120 is kept as 120 in seconds.
        Ctl(Of NumericUpDown)("numericRate").Value = 2000
        Ctl(Of NumericUpDown)("numericMemory").Value = 20
        Ctl(Of NumericUpDown)("numericMaxSize").Value = 120
        Dim sFile As String = StartBuffer()

        Dim sCodec As String = Nothing
        Sink.GetVideoCodec(sCodec)
        Assert.Equal("WMVideo9 Encoder DMO", sCodec)
        Assert.Equal(2000 * 1024, Sink.DMOBitrate)
        Assert.Equal(20 * 1024 * 1024, Sink.MemoryBufferSize)
        Assert.Equal(120.0, Sink.StorageSize)
        Assert.Equal(eTimeShiftUnits.eTimeShiftUnits_Seconds, Sink.StorageUnits)
        ' The chosen codec is also recorded in the buffer file itself.
        Assert.Contains("codec: WMVideo9 Encoder DMO", File.ReadAllText(sFile))
        Assert.True(Ui.Until(Function() Ctl(Of Label)("labelRec").Text.Contains("Available Time: [")))
        ' Start stays disabled while buffering runs.
        Assert.False(Ctl(Of Button)("buttonStart").Enabled)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub VirtualSource_SliderAndTypedDelay()
        Start()
        StartBuffer()
        ' Registering the virtual source makes the name "TSE Sample" available to the offset calls
        ' below.
        Ctl(Of CheckBox)("checkBoxRegVirtual").Checked = True
        Dim slider As TrackBar = Ctl(Of TrackBar)("trackBarTSOffset")
        slider.Value = 5
        ' As in the demo tests, OnScroll is raised through reflection, because setting Value alone
        ' does not raise Scroll.
        GetType(TrackBar).GetMethod("OnScroll", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(slider, New Object() {EventArgs.Empty})
        Dim dblOffset As Double = 0
        Dim tm As New MG_DATETIME
        Sink.GetTSEVirtualSourceOffset("TSE Sample", dblOffset, tm)
        ' Slider position 5 gives an offset between 0.5 and 10 seconds. The numeric box shows the
        ' same offset to two decimal places.
        Assert.InRange(dblOffset, 0.5, 10.0)
        Assert.Equal(CDec(dblOffset), Ctl(Of NumericUpDown)("numericVirtualOffset").Value, 2)

        ' A typed offset only applies after buttonSetOffset. The position label then shows it as
        ' "00.25 sec.".
        Ctl(Of NumericUpDown)("numericVirtualOffset").Value = 0.25D
        Click("buttonSetOffset")
        Sink.GetTSEVirtualSourceOffset("TSE Sample", dblOffset, tm)
        Assert.Equal(0.25, dblOffset)
        Assert.True(Ui.Until(Function() Ctl(Of Label)("labelTSPos").Text.Contains("00.25 sec.")))

        Ctl(Of CheckBox)("checkBoxRegVirtual").Checked = False
        ' Once unregistered, asking for the offset of "TSE Sample" throws ArgumentException.
        Assert.Throws(Of ArgumentException)(Sub() Sink.GetTSEVirtualSourceOffset("TSE Sample", dblOffset, tm))
    End Sub

    <Fact>
    Public Sub ExportClip_AviByOffset_AsfByTimeWithProfile_WritesClips()
        Start()
        Dim sDir As String = Path.GetDirectoryName(StartBuffer())
        ' A 0.5-second clip starting 1 second back fits in the more-than-1.2 seconds that
        ' StartBuffer waited for.
        Ctl(Of NumericUpDown)("numericTSEOffset").Value = 1
        Ctl(Of NumericUpDown)("numericTSEDuration").Value = 0.5D
        Dim rec As Button = Ctl(Of Button)("buttonTSERec")
        Ui.AnswerFile(Path.Combine(sDir, "clip.avi"))
        rec.PerformClick()
        ' While the clip records the button reads "Stop Rec", and it turns back to "Record" by
        ' itself when the clip completes.
        Assert.Equal("Stop Rec", rec.Text)
        Assert.True(Ui.Until(Function() rec.Text = "Record"))
        Assert.Contains("Recorded: ", Ctl(Of Label)("labelTSERec").Text)
        Dim sAvi As String = File.ReadAllText(Path.Combine(sDir, "clip.avi"))
        Assert.Contains("AVI clip", sAvi)
        Assert.Contains("state: complete", sAvi)

        ' The profile content does not matter. It is answered before the ASF choice, and its path
        ' later appears in the ASF clip.
        Dim sProfile As String = Path.Combine(sDir, "profile.prx")
        File.WriteAllText(sProfile, "profile")
        Ui.AnswerFile(sProfile)
        Ctl(Of RadioButton)("radioButtonASF").PerformClick()
        Ctl(Of CheckBox)("checkBoxRecompress").Checked = True
        Ctl(Of CheckBox)("checkBoxUseTime").Checked = True
        Ctl(Of DateTimePicker)("dateTimeTSEStart").Value = DateTime.Now
        Ui.AnswerFile(Path.Combine(sDir, "clip.asf"))
        ' This clip is stopped by hand, so its file reads "state: stopped" where the AVI clip read
        ' "state: complete".
        rec.PerformClick()
        Assert.Equal("Stop Rec", rec.Text)
        rec.PerformClick()
        Assert.Equal("Record", rec.Text)
        Dim sAsf As String = File.ReadAllText(Path.Combine(sDir, "clip.asf"))
        Assert.Contains("ASF clip", sAsf)
        Assert.Contains("profile " & sProfile, sAsf)
        Assert.Contains("state: stopped", sAsf)
    End Sub

    <Fact>
    Public Sub CharacterGenerator_TemplatesItemsBannerFormCGAndPropertyPage()
        Start()
        Dim cgButton As Button = Ctl(Of Button)("buttonCG")
        ' The width is saved first because the CG button widens the form when it opens the panel.
        Dim nWidth As Integer = m_form.Width
        cgButton.PerformClick()
        Assert.True(m_form.Width > nWidth)
        Assert.Contains("<<", cgButton.Text)
        Dim files As ComboBox = Ctl(Of ComboBox)("comboBoxCGDemoFile")
        Assert.Equal(New String() {"Broadcast.ml-cgc", "<Browse>"}, Ui.Texts(files.Items))
        Click("buttonCGLoad")
        ' LoadedFile may use backslashes. They are replaced and the path resolved with GetFullPath
        ' so it can be compared with a Path.Combine result on this platform.
        Assert.Equal(Path.Combine(MLCHARGENLib.CoMLCharGenClass.TemplatesFolder, "Broadcast.ml-cgc"), Path.GetFullPath(CG.LoadedFile.Replace("\", "/")))

        Ctl(Of CheckBox)("checkBoxCGLogo").Checked = True
        Ctl(Of TextBox)("textBoxTitle").Text = "Evening news"
        Ctl(Of CheckBox)("checkBoxCGTitle").Checked = True
        Ctl(Of CheckBox)("checkBoxCGStocks").Checked = True
        Ctl(Of CheckBox)("checkBoxCGNews").Checked = True
        ' Each check box shows its own named item. "stocks-n-weather" and "news" are the names the
        ' stocks and news boxes map to.
        Assert.True(CG.IsShown("logo") AndAlso CG.IsShown("title") AndAlso CG.IsShown("stocks-n-weather") AndAlso CG.IsShown("news"))
        Assert.Equal("Evening news", CG.ItemProp("title", "title::text"))
        Ctl(Of CheckBox)("checkBoxCGNews").Checked = False
        Assert.False(CG.IsShown("news"))

        Ctl(Of TextBox)("textBoxBannerTitle").Text = "Breaking"
        ' A CRLF in the banner content is stored as "<br/>" in banner-content::text.
        Ctl(Of TextBox)("textBoxBannerContent").Text = "line 1" & vbCrLf & "line 2"
        ' A show time of 1 makes the banner hide by itself. The wait allows up to 6000 ms.
        Ctl(Of NumericUpDown)("numericShowTime").Value = 1
        Click("buttonCGShowBanner")
        Assert.True(CG.IsShown("banner"))
        Assert.Equal("line 1<br/>line 2", CG.ItemProp("banner", "banner-content::text"))
        Assert.True(Ui.Until(Function() Not CG.IsShown("banner"), 6000))

        Click("buttonCGConfig")
        Dim formCG As FormCG = Ui.Field(Of FormCG)(m_form, "m_formCG")
        Assert.True(formCG.Visible)
        ' FormCG lists five compositions for the loaded Broadcast template.
        Assert.Equal(5, Ui.Find(Of ListView)(formCG, "listViewCompositions").Items.Count)
        Click("buttonCGShowPP")
        Assert.Equal(1, CG.PropertiesPageCount)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub NoVideoDevice_IsReportedAtStartAndAtInit()
        Ui.Hardware("audio|Line In (Audio Capture)|Line")
        Start()
        Assert.Contains("No video capture device available", Ui.Messages)
        Assert.Empty(Ctl(Of ComboBox)("comboVidDevice").Items)
        ' With no video device the input combo is disabled, and the audio list holds only Line In.
        Assert.False(Ctl(Of ComboBox)("comboInput").Enabled)
        Assert.Equal(New String() {"Line In (Audio Capture)"}, Ui.Texts(Ctl(Of ComboBox)("comboAudDevice").Items))
        Click("buttonInit")
        Assert.StartsWith("Error select '' video device", Ui.LastMessage)
        Assert.False(Live.IsInit)
    End Sub

    <Fact>
    Public Sub BackupAudioDeviceGone_MessagesNameThatDevice_AndInitGoesOn()
        Start()
        ' The form reads the default hardware at start and picks its backup audio devices then.
        ' Replacing the hardware before init means those devices are gone.
        Ui.Hardware("video|USB Video Capture|Composite", "audio|Line In (Audio Capture)|Line")
        Click("buttonInit")
        ' There are exactly two messages, one for the second audio device and one for the third,
        ' and init still starts the source.
        Assert.Equal(2, Ui.Messages.Count)
        Assert.StartsWith("Error select 'HD Capture Card Audio' second audio device:", Ui.Messages(0))
        Assert.StartsWith("Error select 'HD Capture Card Audio' third audio device:", Ui.Messages(1))
        Assert.True(Live.IsStarted)
    End Sub

    <Fact>
    Public Sub MissingRegistryKeyOrTemplateFolder_LeavesCharacterGeneratorClosed()
        ' The key is deleted first, then the folder is made missing. This is the reverse of the
        ' demo test's order, and the first form is closed by hand before the second Start.
        Registry.CurrentUser.DeleteSubKeyTree(c_sCGKey.Substring("HKEY_CURRENT_USER\".Length), False)
        Start()
        Assert.False(Ctl(Of Panel)("panelTemplate").Enabled)
        Assert.Empty(Ctl(Of ComboBox)("comboBoxCGDemoFile").Items)
        m_form.Close()
        m_form.Dispose()

        Registry.SetValue(c_sCGKey, "DemoPath", "/nonexistent/templates")
        Start()
        Assert.False(Ctl(Of Button)("buttonCG").Enabled)
        Assert.Empty(Ctl(Of ComboBox)("comboBoxCGDemoFile").Items)
    End Sub
End Class

Imports System.Reflection
Imports Microsoft.Win32
Imports SeamlessPlayback2.SeamlessPlayback2

' 010 Seamless Playback (VB), driven through its real FormMain as the application framework creates it.
Public Class FormMainTests
    Implements IDisposable

    ''' <summary>
    ''' Uses the first s_arrKeys entry, unlike the live-source tests. Only the constructor writes
    ''' DemoMode and DemoPath, so a test that deletes the key relies on the next test's constructor
    ''' to recreate it.
    ''' </summary>
    Shared ReadOnly c_sCGKey As String = MLCHARGENLib.CoMLCharGenClass.s_arrKeys(0)
    ''' <summary>
    ''' ReadOnly and created in the constructor, so every test starts with FormMain already shown.
    ''' The one test that needs a second form opens it in a Using block.
    ''' </summary>
    Private ReadOnly m_form As FormMain

    Public Sub New()
        Ui.DefaultHardware()
        ' Runs the CoMLCharGenClass type initializer before its TemplatesFolder is read; this does
        ' nothing if it already ran.
        System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(MLCHARGENLib.CoMLCharGenClass).TypeHandle)
        Registry.SetValue(c_sCGKey, "DemoMode", 0)
        Registry.SetValue(c_sCGKey, "DemoPath", MLCHARGENLib.CoMLCharGenClass.TemplatesFolder)
        ' A new form per test, shown only after the registry baseline is written, so it reads
        ' DemoMode 0 and the template folder.
        m_form = Ui.Show(New FormMain())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposal does not touch the registry, only the form and the hardware.
        m_form.Close()
        m_form.Dispose()
        Ui.DefaultHardware()
    End Sub

    Private Function Ctl(Of T As Control)(ByVal sName As String) As T
        Return Ui.Find(Of T)(m_form, sName)
    End Function

    Private Sub Click(ByVal sName As String)
        Ctl(Of Button)(sName).PerformClick()
    End Sub

    Private Function Obj(Of T)(ByVal sName As String) As T
        Return Ui.Field(Of T)(m_form, sName)
    End Function

    Private ReadOnly Property Playout As MGPLAYOUTLib.CoMGPlayoutClass
        Get
            Return Obj(Of MGPLAYOUTLib.CoMGPlayoutClass)("m_objPlayout")
        End Get
    End Property

    ''' <summary>
    ''' Re-read on every access, so it always reflects the list after adds, moves and resets.
    ''' </summary>
    Private ReadOnly Property Rows As ListView.ListViewItemCollection
        Get
            Return Ctl(Of ListView)("listFiles").Items
        End Get
    End Property

    ''' <summary>Raises a control's event as the user's action would (OnScroll, OnDoubleClick, OnDragDrop...).</summary>
    Private Shared Sub Raise(ByVal ctrl As Control, ByVal sMethod As String, ByVal args As EventArgs)
        ' The method is looked up on the control's runtime type, so protected members such as the
        ' form's OnDragDrop are reached. args has to be the method's own argument type, for
        ' example DragEventArgs for OnDragDrop.
        ctrl.GetType().GetMethod(sMethod, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ctrl, New Object() {args})
    End Sub

    ''' <summary>Adds test media through Add File and its file dialog.</summary>
    Private Function AddClips(ByVal ParamArray arrNames As String()) As String()
        ' Each name gets its own queued answer followed by one Add File click, so the returned
        ' full paths match the added rows in order.
        Dim arrPaths As New List(Of String)
        For Each sName As String In arrNames
            arrPaths.Add(Ui.DataFile(sName))
            Ui.AnswerFile(arrPaths(arrPaths.Count - 1))
            Click("btAdd")
        Next
        Return arrPaths.ToArray()
    End Function

    ''' <summary>A user's click on a check box: OnClick toggles it and runs its Click handlers.</summary>
    Private Shared Sub ClickBox(ByVal box As CheckBox)
        ' Used where the form reacts to a click rather than to a Checked assignment. A second call
        ' toggles the box back off, as the streaming tests do.
        Raise(box, "OnClick", EventArgs.Empty)
    End Sub

    Private Sub SelectRow(ByVal nRow As Integer)
        Rows(nRow).Selected = True
        ' A short pump after selecting lets the form handle the selection change before the next
        ' step reads it.
        Ui.Pump(50)
    End Sub

    ''' <summary>Opens the trimmer on the selected row through its menu and runs fnInside once it shows.</summary>
    Private Sub InTrimmer(ByVal fnInside As Action(Of Form))
        ' The timer is armed before the menu click so fnInside runs on the first tick that finds a
        ' visible FormTrimmer. It stops itself then, and is stopped again after the click in case
        ' no trimmer appeared.
        Dim timer As New Timer()
        timer.Interval = 100
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If TypeOf f Is FormTrimmer AndAlso f.Visible Then
                                           timer.Stop()
                                           fnInside(f)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Obj(Of ContextMenuStrip)("contextMenuFile").Items("trimmerColorsDialogToolStripMenuItem").PerformClick()
        timer.Stop()
    End Sub

    Private Function State() As MGPLAYOUTLib.eMGState
        ' GetInfo fills the whole info structure; only its state is returned.
        Dim info As MGPLAYOUTLib.MGO_INFO
        Playout.GetInfo(info)
        Return info.eState
    End Function

    Private Function PlayedFile() As Integer
        ' Stays -1 if GetPlayedFile reports no file.
        Dim nFile As Integer = -1
        Playout.GetPlayedFile(nFile)
        Return nFile
    End Function

    <Fact>
    Public Sub Start_ListsFormatsBackgroundsSinksOutputs_PlayoutOnPreview()
        Dim arrRes As String() = Ui.Texts(Ctl(Of ComboBox)("comboRes").Items)
        ' Index 4 and index 11 pin the order of the resolution list. The default PAL entry gives
        ' 576 lines, upper field first and two audio channels.
        Assert.Equal("1024x768 XGA", arrRes(4))
        Assert.Equal("1280x720 HD720 23.98p", arrRes(11))
        Assert.Equal("720x576 PAL 4:3", Ctl(Of ComboBox)("comboRes").Text)
        Dim vid As MGPLAYOUTLib.MG_VID_PROPS
        Dim aud As MGPLAYOUTLib.MG_AUD_PROPS
        Playout.GetOutputProps(vid, aud)
        Assert.Equal(576, vid.nHeight)
        Assert.Equal(MGPLAYOUTLib.eMGInterlace.kMGUpperFieldFirst, vid.eInterlace)
        Assert.Equal(2, aud.nChannels)
        Assert.Equal("<Media File>", Ctl(Of ComboBox)("comboBoxBack").Items(0))
        Assert.Contains("mlbridge://Playout C#", Ui.Texts(Ctl(Of ComboBox)("comboBoxMGSink").Items))
        Assert.Equal(New String() {"DV Deck (IEEE 1394)", "DeckLink Studio [SDI]", "DeckLink Studio [HDMI]", "DeckLink Duo (2) [SDI]"}, Ui.Texts(Ctl(Of ComboBox)("comboOutput").Items))
        Assert.True(Ctl(Of CheckBox)("checkOutput").Enabled)
        ' The playout renders into the preview panel and is already running at start, before any
        ' file is added.
        Assert.Equal(Ctl(Of Panel)("panelPreview").Handle.ToInt32(), Playout.Window)
        Assert.Equal(MGPLAYOUTLib.eMGState.eMGState_Running, State())
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub Start_WithoutCGRegistryKey_StartsWithDemoModeOff()
        ' The key is removed before a second FormMain is created; the constructor's form already
        ' exists. Without the key, demo mode starts unchecked and CG config stays enabled.
        Registry.CurrentUser.DeleteSubKeyTree(c_sCGKey.Substring("HKEY_CURRENT_USER\".Length), False)
        ' Using closes and disposes the second form, while m_form is left for Dispose.
        Using form As FormMain = Ui.Show(New FormMain())
            Assert.False(Ui.Find(Of CheckBox)(form, "checkBoxCGDemo").Checked)
            Assert.True(Ui.Find(Of Button)(form, "buttonCGConfig").Enabled)
        End Using
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub AddFileSinkAndTag_ShowRows()
        Dim arrPaths As String() = AddClips("clip1.mpg")
        Assert.Equal("clip1.mpg", Rows(0).Text)
        ' Row columns as filled on add: in point in column 1, a duration starting at 2 seconds in
        ' column 4, a size starting "64x48@" in column 5, and the full path in column 6.
        Assert.Equal("00:00:00:00", Rows(0).SubItems(1).Text)
        Assert.StartsWith("00:00:02:", Rows(0).SubItems(4).Text)
        Assert.StartsWith("64x48@", Rows(0).SubItems(5).Text)
        Assert.Equal(arrPaths(0), Rows(0).SubItems(6).Text)

        Ctl(Of ComboBox)("comboBoxMGSink").Text = "mlbridge://Playout C#"
        ' A sink row puts the sink name where a file row has its path.
        Click("buttonAddSink")
        Assert.Equal("mlbridge://Playout C#", Rows(1).SubItems(6).Text)

        SelectRow(0)
        ' With row 0 selected, the tag goes in right after it, so the sink moves to row 2 and
        ' "<pause>" takes row 1, making three rows.
        Ctl(Of ComboBox)("comboBoxTag").Text = "pause"
        Click("buttonAddTag")
        Assert.Equal("<pause>", Rows(1).Text)
        Assert.Equal(3, Rows.Count)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub RemoveMoveClear_AndInOutPoints()
        AddClips("clip1.mpg", "clip2.avi", "clip1.mpg")
        SelectRow(1)
        ' The selection follows the moved row, so Down undoes Up and Remove then removes
        ' clip2.avi.
        Click("buttonUp")
        Assert.Equal(New String() {"clip2.avi", "clip1.mpg", "clip1.mpg"}, Ui.Texts(Rows))
        Click("buttonDown")
        Assert.Equal(New String() {"clip1.mpg", "clip2.avi", "clip1.mpg"}, Ui.Texts(Rows))
        Click("buttonRemove")
        Assert.Equal(New String() {"clip1.mpg", "clip1.mpg"}, Ui.Texts(Rows))

        SelectRow(0)
        ' A short in point such as "0:0:0:12" is written back padded to "00:00:00:12", both in the
        ' box and in the row.
        Ctl(Of TextBox)("textBoxIn").Text = "0:0:0:12"
        Ctl(Of TextBox)("textBoxOut").Text = "00:00:01:20"
        Click("btSetInOut")
        Assert.Equal("00:00:00:12", Ctl(Of TextBox)("textBoxIn").Text)
        Assert.Equal("00:00:00:12", Rows(0).SubItems(1).Text)
        Assert.Equal("00:00:01:20", Rows(0).SubItems(2).Text)

        Click("btResetAll")
        Assert.Empty(Rows)
        ' The playout runs under the name that the sink list offers.
        Dim sink As ComboBox = Ctl(Of ComboBox)("comboBoxMGSink")
        ' Choosing from the list gives the same sink row as typing the name did in the add test.
        sink.SelectedIndex = sink.FindStringExact("mlbridge://Playout C#")
        Click("buttonAddSink")
        Assert.Equal("mlbridge://Playout C#", Rows(0).SubItems(6).Text)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub SaveAndLoadPlaylist()
        Dim arrPaths As String() = AddClips("clip1.mpg", "clip2.avi")
        Dim sList As String = Path.Combine(Path.GetDirectoryName(arrPaths(0)), "list.mlp")
        Ui.AnswerFile(sList)
        Click("buttonSave")
        ' The saved playlist holds full paths, checked here for the second clip.
        Assert.Contains(arrPaths(1), File.ReadAllText(sList))

        Click("btResetAll")
        Assert.Empty(Rows)
        Ui.AnswerFile(sList)
        Click("buttonLoad")
        Assert.Equal(New String() {"clip1.mpg", "clip2.avi"}, Ui.Texts(Rows))
        ' After a load the first row is selected.
        Assert.True(Rows(0).Selected)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub PlayPauseStop_JumpToFile_PositionAndSeek()
        AddClips("clip1.mpg", "clip2.avi")
        ' Stop first, then the menu switches to row 1, so play starts at clip2.avi and that row is
        ' marked DimGray as the one playing.
        Click("btStop")
        SelectRow(1)
        Obj(Of ContextMenuStrip)("contextMenuFile").Items("switchToFileToolStripMenuItem").PerformClick()
        Click("btPlay")
        Assert.Equal(MGPLAYOUTLib.eMGState.eMGState_Running, State())
        Assert.StartsWith("clip2.avi [", Ctl(Of Label)("labelFile").Text)
        Assert.Equal(System.Drawing.Color.DimGray, Rows(1).BackColor)
        Assert.True(Ui.Until(Function() Not Ctl(Of Label)("labelPosCur").Text.StartsWith("00:00:00:00 ")))

        Click("btPause")
        Assert.Equal(MGPLAYOUTLib.eMGState.MGStatePaused, State())
        ' The pause button toggles its text between "Continue" and "Pause".
        Assert.Equal("Continue", Ctl(Of Button)("btPause").Text)
        Click("btPause")
        Assert.Equal("Pause", Ctl(Of Button)("btPause").Text)

        SelectRow(0)
        ' A double-click on the list jumps to the selected row, here file 0.
        Raise(Ctl(Of ListView)("listFiles"), "OnDoubleClick", EventArgs.Empty)
        Assert.Equal(0, PlayedFile())
        Assert.True(Ui.Until(Function() Ctl(Of Label)("labelFile").Text.StartsWith("clip1.mpg [")))

        Dim track As TrackBar = Ctl(Of TrackBar)("trackAll")
        ' Trackbar value 900 moves playback into the second file, with the overall position
        ' starting at 00:00:04.
        track.Value = 900
        Raise(track, "OnScroll", EventArgs.Empty)
        Assert.Equal(1, PlayedFile())
        Assert.StartsWith("00:00:04:", Ctl(Of Label)("labelPosAll").Text)

        Click("btStop")
        Assert.Equal(MGPLAYOUTLib.eMGState.eMGState_Stopped, State())
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub LoopDoubleBufferingAndNoFileCheck_ReachThePlayout()
        ' Loop on gives a loop count of 1, and double buffering is on by default. Each box changes
        ' the playout as soon as it is set.
        Ctl(Of CheckBox)("checkBoxNoCheck").Checked = True
        Dim eMode As MGPLAYOUTLib.eMGPlayingMode
        Dim nLoop As Integer = 0
        Playout.GetPlayingMode(eMode, nLoop)
        Assert.Equal(1, nLoop)
        Dim eList As MGPLAYOUTLib.eMGListMode
        Playout.GetListMode(eList)
        Assert.Equal(MGPLAYOUTLib.eMGListMode.MGListDoubleBuffer, eList)
        Assert.True(Playout.IsNoFileCheck)
        Ctl(Of CheckBox)("checkBoxDoubleBuffering").Checked = False
        Playout.GetListMode(eList)
        Assert.Equal(MGPLAYOUTLib.eMGListMode.MGListRealtime, eList)
        Ctl(Of CheckBox)("checkLoop").Checked = False
        Playout.GetPlayingMode(eMode, nLoop)
        Assert.Equal(0, nLoop)
    End Sub

    <Fact>
    Public Sub OutputFormat_ResolutionKeyTypeAndChannels()
        ' Resolution index 13 gives 1280x720 at 25.0. Key type index 1 sets the fourcc checked
        ' below, and audio index 5 gives six channels.
        Ctl(Of ComboBox)("comboRes").SelectedIndex = 13
        Ctl(Of ComboBox)("comboBoxKeyType").SelectedIndex = 1
        Ctl(Of ComboBox)("comboBoxAud").SelectedIndex = 5
        Dim vid As MGPLAYOUTLib.MG_VID_PROPS
        Dim aud As MGPLAYOUTLib.MG_AUD_PROPS
        Playout.GetOutputProps(vid, aud)
        Assert.Equal(1280, vid.nWidth)
        Assert.Equal(720, vid.nHeight)
        Assert.Equal(25.0, vid.dblRate)
        Assert.Equal(&H773C9AC0, CInt(vid.fccType))
        Assert.Equal(6, aud.nChannels)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub Background_NamedAndFromFile()
        Dim combo As ComboBox = Ctl(Of ComboBox)("comboBoxBack")
        ' Index 7 is the named "Black" background. Index 0, "<Media File>", takes the answered
        ' file, whose path becomes the background.
        combo.SelectedIndex = 7
        Dim sBack As String = Nothing
        Playout.GetBackground(sBack)
        Assert.Equal("Black", sBack)
        Dim sClip As String = Ui.DataFile("clip2.avi")
        Ui.AnswerFile(sClip)
        combo.SelectedIndex = 0
        Playout.GetBackground(sBack)
        Assert.Equal(sClip, sBack)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub OutputToDeckLinkWithKeying_ThenDV()
        Dim combo As ComboBox = Ctl(Of ComboBox)("comboOutput")
        combo.SelectedIndex = 2
        Ctl(Of ComboBox)("comboBoxKeyType").SelectedIndex = 2
        combo.SelectedIndex = combo.FindStringExact("DeckLink Studio [HDMI]")
        Ctl(Of CheckBox)("checkOutput").Checked = True
        Dim sink As MGDECKLINKLib.CoDeckLinkSinkClass = Obj(Of MGDECKLINKLib.CoDeckLinkSinkClass)("m_objDLCapture")
        Assert.True(sink.IsRunning)
        Assert.Equal("DeckLink Studio", sink.DeviceName)
        Assert.Equal(1, sink.Line)
        Assert.Equal(1, sink.AlphaBlendModeOn)
        Assert.Equal(255, sink.AlphaLevel)

        ' Switching to DV output while running starts a DV tape capture fed by the playout and
        ' disables the DeckLink key input combo.
        combo.SelectedIndex = 0
        Dim dv As DVCAPTURELib.CoDVTapeCaptureClass = Obj(Of DVCAPTURELib.CoDVTapeCaptureClass)("m_objDVCapture")
        Assert.True(dv.IsStarted)
        Assert.Equal("DV Deck (IEEE 1394)", dv.Device)
        Assert.Same(Playout, dv.Source)
        Assert.False(Ctl(Of ComboBox)("comboKeyInputDL").Enabled)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub HttpAndRtmpStreaming_OnAndOff()
        ' The port is set before HTTP is clicked on, and the ASF capture reports 8081 when it
        ' starts.
        Ctl(Of NumericUpDown)("numericPort").Value = 8081
        Dim http As CheckBox = Ctl(Of CheckBox)("checkBoxHTTP")
        ClickBox(http)
        Dim asf As MLCAPTUREASFLib.CoMLCaptureASFClass = Obj(Of MLCAPTUREASFLib.CoMLCaptureASFClass)("m_objASFCapture")
        Assert.True(asf.IsStarted)
        Assert.Equal(8081, asf.Publish.nHTTPPort)
        ClickBox(http)
        Assert.False(asf.IsStarted)

        ' The RTMP link is typed before the click, and the capture object keeps it as its Url.
        Ctl(Of TextBox)("textBoxRTMPLink").Text = "rtmp://localhost/live/test"
        Dim rtmp As CheckBox = Ctl(Of CheckBox)("checkBoxRTMP")
        ClickBox(rtmp)
        Dim fme As RTMPCAPTURELib.CoRTMPCaptureClass = Obj(Of RTMPCAPTURELib.CoRTMPCaptureClass)("m_objFMECapture")
        Assert.True(fme.IsRunning)
        Assert.Equal("rtmp://localhost/live/test", fme.Url)
        ClickBox(rtmp)
        Assert.False(fme.IsRunning)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub ConvertPlaylistToFile_WritesFileAndEndsAtListEnd()
        Dim arrPaths As String() = AddClips("clip1.mpg")
        Dim sOut As String = Path.Combine(Path.GetDirectoryName(arrPaths(0)), "out.wmv")
        Ui.AnswerFile(sOut)
        Click("buttonConvert")
        ' During conversion the button reads "Stop Conversion". The wait of up to 8000 ms ends
        ' when conversion reaches the end of the one-clip list and the text changes back.
        Assert.Equal("Stop Conversion", Ctl(Of Button)("buttonConvert").Text)
        Assert.True(Ui.Until(Function() Ctl(Of Label)("labelFileConvert").Text.StartsWith("CONVERSION: ")))
        Assert.True(Ui.Until(Function() Ctl(Of Button)("buttonConvert").Text <> "Stop Conversion", 8000))
        Assert.True(File.Exists(sOut))
        Assert.True(Ctl(Of Button)("btPlay").Enabled)
        ' Once conversion ends, play, streaming and output are all enabled again.
        Assert.True(Ctl(Of Panel)("panelStreaming").Enabled AndAlso Ctl(Of Panel)("panelOutput").Enabled)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub PreviewTypeAudioGainAndMeters()
        ' Preview type index 1 starts a separate preview object fed by the playout, and
        ' checkPreview switches its video.
        Ctl(Of ComboBox)("comboBoxPreviewType").SelectedIndex = 1
        Dim preview As MGCORELib.CoMGPreviewClass = Obj(Of MGCORELib.CoMGPreviewClass)("m_objPreview")
        Assert.True(preview.IsStarted)
        Assert.Same(Playout, preview.Source)
        Ctl(Of CheckBox)("checkPreview").Checked = False
        Assert.False(preview.VideoEnabled)

        Dim track As TrackBar = Ctl(Of TrackBar)("trackBarAudio")
        ' Integer division puts the slider at a quarter of its range, which reads "25%" and volume
        ' 0.25 on the preview.
        track.Value = track.Maximum \ 4
        Raise(track, "OnScroll", EventArgs.Empty)
        Assert.Equal("25%", Ctl(Of Label)("labelAudioVolume").Text)
        Dim dblVolume As Double = 0
        preview.GetAudioVolume(0, 1, dblVolume)
        Assert.Equal(0.25, dblVolume)

        Dim gain As TrackBar = Ctl(Of TrackBar)("trackBarLeft")
        gain.Value = 6
        ' Slider value 6 becomes a gain of 6.0 on channel 0 of the playout.
        Raise(gain, "OnScroll", EventArgs.Empty)
        Dim dblGain As Double = 0
        Playout.GetAudioGain(0, dblGain)
        Assert.Equal(6.0, dblGain)
        Assert.True(Ui.Until(Function() Ctl(Of Label)("labelVidQ").Text.Contains("Rate: ")))
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub CharacterGenerator_LoadTemplateAndShowCompositions()
        Dim arrFiles As String() = Ui.Texts(Ctl(Of ComboBox)("comboBoxCGDemoFile").Items)
        Assert.Equal(New String() {"Broadcast.ml-cgc", "<Browse>"}, arrFiles)
        ' Loading the first template shows the logo at once. The title needs its box clicked after
        ' the text is typed.
        Click("buttonCGLoad")
        Dim cg As MLCHARGENLib.CoMLCharGenClass = Obj(Of MLCHARGENLib.CoMLCharGenClass)("m_objMLCharGen")
        Assert.True(Ctl(Of CheckBox)("checkBoxCGLogo").Enabled)
        Assert.True(cg.IsShown("logo"))
        Ctl(Of TextBox)("textBoxTitle").Text = "Evening news"
        ClickBox(Ctl(Of CheckBox)("checkBoxCGTitle"))
        Assert.Equal("Evening news", cg.ItemProp("title", "title::text"))
        Assert.True(cg.IsShown("title"))
        Click("buttonCGShowBanner")
        Assert.True(cg.IsShown("banner"))
        ClickBox(Ctl(Of CheckBox)("checkBoxCGLogo"))
        Assert.False(cg.IsShown("logo"))
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub StressTests_StartShowProgressAndStop()
        AddClips("clip1.mpg", "clip2.avi")
        Click("buttonTest")
        ' Each stress test changes its button to "Stop Test N" and back to "Stress Test N" when
        ' stopped. Test 1's counter moves off "TEST 1 - 0000".
        Assert.True(Ui.Until(Function() Ctl(Of Button)("buttonTest").Text = "Stop Test 1"))
        Assert.True(Ui.Until(Function() Ctl(Of Label)("labelTest").Text <> "TEST 1 - 0000"))
        Assert.True(Ctl(Of Label)("labelTest").Visible)
        Click("buttonTest")
        Assert.True(Ui.Until(Function() Ctl(Of Button)("buttonTest").Text = "Stress Test 1"))

        Click("buttonTest2")
        Assert.True(Ui.Until(Function() Ctl(Of Button)("buttonTest2").Text = "Stop Test 2"))
        Assert.True(Ctl(Of Label)("labelTest2").Visible)
        Click("buttonTest2")
        Assert.True(Ui.Until(Function() Ctl(Of Button)("buttonTest2").Text = "Stress Test 2"))
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub CaptureFrame_NoFrame_NoDialogNoMessage()
        Dim arrPaths As String() = AddClips("clip1.mpg")
        Click("btPlay")
        Dim sPng As String = Path.ChangeExtension(arrPaths(0), ".png")
        Ui.AnswerFile(sPng)
        ' A file answer is queued, but with no frame captured no file is written and no message
        ' appears.
        Click("buttonCaptureFrame")
        Ui.Pump(200)
        Assert.False(File.Exists(sPng))
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub TrimmerBAPreviewAndCGForms_OpenFromFormMain()
        AddClips("clip1.mpg")
        SelectRow(0)
        InTrimmer(Sub(f)
                      ' The in point of 10 frames later reads as 0.4 seconds, which is 25 frames
                      ' per second.
                      Ui.Find(Of TextBox)(f, "textBoxIn").Text = "00:00:00:10"
                      Ui.Find(Of CheckBox)(f, "checkBoxBC").Checked = True
                      ' Brightness slider 20 is stored as 0.2, checked in the settings below.
                      Ui.Find(Of TrackBar)(f, "trackBarBright").Value = 20
                      Raise(Ui.Find(Of TrackBar)(f, "trackBarBright"), "OnScroll", EventArgs.Empty)
                      Ui.Find(Of NumericUpDown)(f, "numericL").Value = 4
                      Ui.Find(Of CheckBox)(f, "checkBoxCrop").Checked = True
                      Ui.Find(Of NumericUpDown)(f, "numericBT").Value = 2
                      Ui.Find(Of CheckBox)(f, "checkBoxBorders").Checked = True
                      Ui.Find(Of Button)(f, "buttonApply").PerformClick()
                  End Sub)
        Dim dblIn, dblOut, dblLength As Double
        Dim nType As Integer
        ' SetTargetFile(0) makes GetInOut report on the first entry.
        Playout.SetTargetFile(0)
        Playout.GetInOut(dblIn, dblOut, dblLength, nType)
        Assert.Equal(0.4, dblIn, 3)
        ' Controls filled from the stored settings store nothing back while they are filled.
        InTrimmer(Sub(f)
                      ' Every control is changed and then Cancel is pressed, so the settings from
                      ' the first opening must survive.
                      Ui.Find(Of TrackBar)(f, "trackBarBright").Value = -50
                      Raise(Ui.Find(Of TrackBar)(f, "trackBarBright"), "OnScroll", EventArgs.Empty)
                      For Each sBox As String In New String() {"checkBoxBC", "checkBoxCrop", "checkBoxBorders"}
                          Ui.Find(Of CheckBox)(f, sBox).Checked = False
                      Next
                      Ui.Find(Of NumericUpDown)(f, "numericBT").Value = 0
                      Ui.Find(Of Button)(f, "buttonCancel").PerformClick()
                  End Sub)
        Dim nCropLeft As Decimal
        ' A third opening shows crop left 4 from the first opening and applies it unchanged.
        InTrimmer(Sub(f)
                      nCropLeft = Ui.Find(Of NumericUpDown)(f, "numericL").Value
                      Ui.Find(Of Button)(f, "buttonApply").PerformClick()
                  End Sub)
        Assert.Equal(4D, nCropLeft)
        ' Settings are read from the first entry of the playout's m_arrList: brightness 0.2, crop
        ' left 4 and border top 2, all from the first opening.
        Dim settings As MGPLAYOUTLib.CFileSettings = Ui.Field(Of List(Of MGPLAYOUTLib.CPlaylistEntry))(Playout, "m_arrList")(0).m_settings
        Assert.Equal(New Object() {0.2, 4, 2}, New Object() {settings.m_bc.dblBrightness, settings.m_rcCrop.left, settings.m_rcBorders.top})

        Click("button1")
        Dim ba As FormBA = Obj(Of FormBA)("m_formBA")
        Assert.True(ba.Visible)
        ' Empty repeat and param cells are read as empty, and a break to a file past the list is
        ' still listed; the rows around them stay stored.
        Dim grid As DataGridView = Ui.Find(Of DataGridView)(ba, "dataGridBreacs")
        Assert.Equal("Update breaks", Ui.Find(Of Button)(ba, "buttonSetBreacksSch").Text)
        ' Cells are time, repeat, action and param. Three break rows are stored: one with no
        ' repeat or param, and one whose param 9 points past the one-clip list.
        grid.Rows.Add(1.5, 0, "break", "0")
        grid.Rows.Add(0.5, Nothing, "break")
        grid.Rows.Add(3.0, 0, "break", "9")
        Ui.Find(Of Button)(ba, "buttonSetBreacksSch").PerformClick()
        Dim nCount As Integer = 0
        Playout.BreaksGetCount(0, nCount)
        Assert.Equal(3, nCount)
        ' Row 2 still holds 3.0, so breaks keep the order they were entered in.
        Assert.Equal(CObj(3.0), grid.Rows(2).Cells(0).Value)
        ' With nothing selected the grid is the schedule: times of day, kept in time order.
        Rows(0).Selected = False
        Ui.Pump(50)
        ' Times of day typed with single-digit fields. After the update they are sorted so "9:5:0"
        ' comes first, and the texts are kept as typed.
        grid.Rows.Add("14:30:5", 0, "play", "0")
        grid.Rows.Add("9:5:0", 0, "stop", "0")
        grid.Rows.Add("20:0:0", Nothing, "play")
        Ui.Find(Of Button)(ba, "buttonSetBreacksSch").PerformClick()
        Playout.ScheduleGetCount(nCount)
        Assert.Equal(3, nCount)
        Assert.Equal(New Object() {"9:5:0", "14:30:5"}, New Object() {grid.Rows(0).Cells(0).Value, grid.Rows(1).Cells(0).Value})
        Click("buttonSecondPreview")
        ' The second preview button opens a FormPreview.
        Assert.Contains(Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is SeamlessPlayback2.FormPreview)
        Click("buttonCGConfig")
        Dim formCG As FormCG = Obj(Of FormCG)("m_formCG")
        Assert.True(formCG.Visible)
        ' FormCG is given the form's own character-generator object, not a new one.
        Assert.Same(Obj(Of MLCHARGENLib.CoMLCharGenClass)("m_objMLCharGen"), formCG.m_pMLCharGen)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub MissingFile_DroppedOnForm_IsRefusedWithMessage()
        Dim data As New DataObject(DataFormats.FileDrop, New String() {"/nonexistent/missing.mpg"})
        ' The arguments are the data, key state 0, position 0,0, and Copy as both allowed and
        ' chosen effect.
        Raise(m_form, "OnDragDrop", New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        Assert.True(Ui.Until(Function() Ui.Messages.Count > 0))
        ' A dropped path that does not exist is refused with this message, and no row is added.
        Assert.StartsWith("It seems we cannot find a way to play back '/nonexistent/missing.mpg'.", Ui.LastMessage)
        Assert.Empty(Rows)
    End Sub

    <Fact>
    Public Sub EmptyInBox_SetInOut_ReadsAsZero()
        AddClips("clip2.avi")
        SelectRow(0)
        Ctl(Of TextBox)("textBoxIn").Text = ""
        Ctl(Of TextBox)("textBoxOut").Text = "00:00:01:00"
        Click("btSetInOut")
        ' An empty in box is read as zero and shown again as "00:00:00:00", while the out point is
        ' applied to the row.
        Assert.Equal("00:00:00:00", Ctl(Of TextBox)("textBoxIn").Text)
        Assert.Equal("00:00:01:00", Rows(0).SubItems(2).Text)
        Assert.Empty(Ui.Messages)
    End Sub
End Class

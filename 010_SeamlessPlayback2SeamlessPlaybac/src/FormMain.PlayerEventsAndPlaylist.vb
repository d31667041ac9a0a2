' Connects the playout engine to the WinForms playlist, output and transport controls, and handles
' the engine's events. Buttons and dialogs add files or MG sinks to the engine, which owns the
' playlist. UpdateList and UpdateListItem read each entry back into listFiles, and timerList keeps
' those rows in step with the engine's file count and per-file state. Most per-file queries first
' call SetTargetFile, so the later Get and Set calls act on that entry. Engine events may arrive
' off the UI thread; OnEvent marshals them back before touching controls.
Imports System.IO

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form


    Private Sub FillBack_and_MGSink()
        comboBoxMGSink.Items.Clear()

        comboBoxBack.Items.Clear()
        comboBoxBack.Items.Add("<Media File>")
        comboBoxBack.Items.Add("VideoQ")
        comboBoxBack.Items.Add("Bars")
        comboBoxBack.Items.Add("Bars|Tone1000")
        comboBoxBack.Items.Add("Bars75|Tone1000")
        comboBoxBack.Items.Add("Bars100|Tone1000")
        comboBoxBack.Items.Add("Transparent")
        comboBoxBack.Items.Add("Black")
        comboBoxBack.Items.Add("Blue")
        comboBoxBack.Items.Add("White")
        comboBoxBack.Items.Add("None")

        Try
            Dim strBack As String
            m_objPlayout.GetBackground(strBack)
            Dim nBackItem As Object
            nBackItem = comboBoxBack.FindStringExact(strBack)
            ' FindStringExact gives -1 when there is no match. That case, and a match on entry 0,
            ' both end up selecting "<Media File>". For example, "Bars" is found at 2 and selected
            ' directly.
            If nBackItem > 0 Then
                comboBoxBack.SelectedIndex = nBackItem
            Else
                comboBoxBack.SelectedIndex = 0
            End If
        Catch ex As Exception

        End Try


        ' Each failure is swallowed here, so a missing MG core library leaves the sink combo empty
        ' without an error.
        Try
            Dim objInfo As New MGCORELib.CoMGObjectInfo()
            Dim nObjectsCount As Integer = 0
            objInfo.GetObjectsCount(nObjectsCount, 0)
            Dim i As Integer
            For i = 0 To nObjectsCount - 1
                Dim strName As String
                objInfo.GetObjectName(i, strName)

                comboBoxMGSink.Items.Add("mlbridge://" + strName)
                comboBoxBack.Items.Add("mlbridge://" + strName)
            Next
        Catch ex As Exception

        End Try

        ' Selects the first sink only when at least one object was found; an empty combo keeps
        ' index -1.
        If comboBoxMGSink.Items.Count > 0 Then
            comboBoxMGSink.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' For each grabbed sample, while m_fileLevel is open, appends one line with the engine's audio
    ''' level read with first argument 0. btStop_Click closes and clears m_fileLevel, which stops
    ''' these writes.
    ''' </summary>
    Private Sub m_objMLGrabber_OnSampleData(ByVal dblTime As Double, ByVal lMediaTime As Integer, ByVal nFlags As Integer, ByVal cbSampleData As Integer, ByVal pbSampleData As Integer)
        If Not (m_fileLevel Is Nothing) Then
            Dim dblLevel As Double = 0
            m_objPlayout.GetAudioLevel(0, dblLevel)
            m_fileLevel.WriteLine(dblLevel)
        End If
    End Sub

    Private Sub m_objPlayout_OnPlaylistTag(ByVal nListIndex As Integer, ByVal dblTime As Double, ByVal bsTagString As String)

    End Sub

    ''' <summary>
    ''' Interrupts any worker threads and closes capture before stopping and closing the engine.
    ''' Engine errors are swallowed so the form can still close.
    ''' </summary>
    Private Sub FormMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not (m_theThread1 Is Nothing) Then
            m_theThread1.Interrupt()
        End If

        If Not (m_theThread2 Is Nothing) Then
            m_theThread2.Interrupt()
        End If

        CloseCapture()

        Try
            m_objPlayout.Stop()
            m_objPlayout.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Handles engine events. A -1 in _lExtParam is treated as a cue to end a running file
    ''' conversion on completion, and as "no file" for the open and position events.
    ''' </summary>
    Private Sub m_objPlayout_OnEvent(ByVal _lEventCode As Integer, ByVal _lParam1 As Integer, ByVal _lParam2 As Integer, ByVal _lExtParam As Integer)
        ' Events can still arrive while the form is being torn down; returning here avoids Invoke
        ' on a disposed control.
        If Me.IsDisposed Then
            Return
        End If

        ' Re-enters this same method on the UI thread through a synchronous Invoke with the
        ' original four arguments, then returns so the body runs only once.
        If (Me.InvokeRequired) Then

            Dim d As New m_objPlayout_OnEvent_Callback(AddressOf m_objPlayout_OnEvent)
            Me.Invoke(d, New Object() {_lEventCode, _lParam1, _lParam2, _lExtParam})
            Return

        End If

        If _lEventCode = 1 Then 'file completed
            System.Console.WriteLine(_lExtParam.ToString + " complete")

            If _lExtParam = -1 Then
                If m_bFileConvert Then
                    StopConversion()
                End If
            End If

        ElseIf _lEventCode = 16 Then 'file opened
            System.Console.WriteLine(_lExtParam.ToString + " open.")

            If Not _lExtParam = -1 Then
                UpdateCurrentFile(_lExtParam)
            End If

        ElseIf _lEventCode = 32769 Then 'position update
            If Not _lExtParam = -1 Then
                UpdatePos()
            End If
        End If
    End Sub

    Private Sub m_objPlayout_OnCreateObject(ByVal _bsFileName As String, ByVal _pMGObject As Object)

    End Sub

    Private Sub m_objPlayout_OnDestroyObject(ByVal _bsFileName As String, ByVal _pMGObject As Object)

    End Sub

    ''' <summary>
    ''' Switches the engine between double-buffered and realtime list mode. IIf evaluates both
    ''' arguments, which is harmless here because both are enum constants.
    ''' </summary>
    Private Sub checkBoxDoubleBuffering_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxDoubleBuffering.CheckedChanged
        Try
            m_objPlayout.SetListMode(IIf(checkBoxDoubleBuffering.Checked, MGPLAYOUTLib.eMGListMode.MGListDoubleBuffer, MGPLAYOUTLib.eMGListMode.MGListRealtime))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Applies the selected resolution and format to the engine output. It does nothing when
    ''' comboRes has no selection, and shows any engine error in a message box.
    ''' </summary>
    Private Sub SetOutputRes()
        If comboRes.SelectedIndex < 0 Then
            Return
        End If

        Try
            Dim resInfo As CResInfo = comboRes.SelectedItem

            Dim vidProps As MGPLAYOUTLib.MG_VID_PROPS = New MGPLAYOUTLib.MG_VID_PROPS()
            ' Key type index 0 selects one fccType constant, and any other index selects the
            ' other.
            If comboBoxKeyType.SelectedIndex = 0 Then
                vidProps.fccType = &H59565955
            Else
                vidProps.fccType = &H773C9AC0
            End If

            vidProps.nWidth = resInfo.m_nWidth
            vidProps.nHeight = resInfo.m_nHeight
            vidProps.nAspectX = resInfo.m_nAspectX
            vidProps.nAspectY = resInfo.m_nAspectY
            vidProps.dblRate = resInfo.m_dblFrameRate
            vidProps.eInterlace = resInfo.m_eInterlace
            vidProps.eKeepAspect = 2
            Dim audProps As MGPLAYOUTLib.MG_AUD_PROPS = New MGPLAYOUTLib.MG_AUD_PROPS()
            ' The channel count is the combo index plus one, so index 1 gives 2 channels. Bit
            ' depth and sample rate are fixed at 16 bits and 48000 Hz.
            audProps.nChannels = comboBoxAud.SelectedIndex + 1
            audProps.nBitsPerSample = 16
            audProps.nSamplesPerSec = 48000

            m_objPlayout.SetOutputProps(vidProps, audProps)

            ' Reads the props back into m_vidProps, so the field holds what the engine reports
            ' after the change rather than what was requested.
            m_objPlayout.GetOutputProps(m_vidProps, audProps)
        Catch ex As Exception
            MessageBox.Show(Me, "Error change output resolution of MG Playout Object.:" & ChrW(10) & ex.ToString(), "MediaLooks MG Playout Demo")
        End Try
    End Sub

    ''' <summary>
    ''' Adds one file to the engine playlist and, when both values are not -1, applies in and out
    ''' points to it. On failure it restores the cursor, shows a message and returns.
    ''' </summary>
    Private Sub AddFile(ByVal strFile As String, ByVal lStartSet As Long, ByVal lStopSet As Long)
        Me.Cursor = Cursors.WaitCursor

        Dim nIndex As Integer = 0
        Try
            ' With separate audio selected, the user picks an audio file that is joined to the
            ' video path as "video|audio". Cancelling the dialog adds the video path alone.
            If checkBoxSepAV.Checked Then
                Dim dlgAudio As System.Windows.Forms.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
                dlgAudio.Multiselect = False
                dlgAudio.Title = "Select Audio file for '" + strFile + "' file."
                dlgAudio.Filter = "Media Files (*.avi,*.asf,*.wmv.*.mov,*,swf,*.mpg,*.mpeg,*.ts,*.dv,*.bmp,*.jpg,*.tga)|*.swf;*.avi;*.asf;*.wmv;*.mov;*.mpg;*.mpeg;*.ts;*.dv;*.bmp;*.jpg;*.tga;*.mp4;*.m4v;*.mts;*.m2v;*.m2t;*.m2ts|Audio Files (*.mp3,*.wav,*.wma,*.aiff,*.aif)|*.mp3;*.wav;*.wma;*.aiff;*.aif|Playlist Files (*.mlp)|*.mlp|All Files|*.*"
                dlgAudio.FilterIndex = 1
                If dlgAudio.ShowDialog(Me) = DialogResult.OK Then
                    strFile = strFile + "|" + dlgAudio.FileName
                End If
            End If

            ' AddFile returns the new entry's index in nIndex. SetTargetFile then points SetInOut
            ' at that entry.
            m_objPlayout.AddFile(strFile, nIndex)

            If Not (lStartSet = -1 OrElse lStopSet = -1) Then
                m_objPlayout.SetTargetFile(nIndex)
                ' VB's "/" is floating division, so the Long values become Doubles after dividing
                ' by DS_ONESEC and keep fractional parts.
                m_objPlayout.SetInOut(lStartSet / DS_ONESEC, lStopSet / DS_ONESEC, 0)
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(Me, "It seems we cannot find a way to play back '" & strFile & "'." & ChrW(10) & "Please check that the file is not corrupt and that all necessary codecs are available on your PC." & ChrW(10) & "Otherwise please contact support.", "MediaLooks MG Playout Demo")
            Return
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reapplies output settings while keeping the user's device choice. It remembers the selected
    ''' device and the output check state, closes capture, applies the resolution, refills the
    ''' device list, then reselects the same device by name.
    ''' </summary>
    Private Sub UpdateOutput()
        Dim bCheckOutputState As Boolean
        bCheckOutputState = checkOutput.Checked

        ' The placeholder has an empty name, so when the device list was empty nothing is
        ' reselected below.
        Dim currentOutput As New CDeviceInfo(0, "", 0, "")

        If Not (comboOutput.Items.Count = 0) Then
            currentOutput = comboOutput.SelectedItem
            CloseCapture()
        End If

        SetOutputRes()
        Fill_and_CheckCapture()

        If currentOutput.m_strName <> "" Then
            Dim nNewIndex As Integer
            nNewIndex = comboOutput.FindStringExact(currentOutput.m_strName, -1)

            If nNewIndex <> -1 Then
                comboOutput.SelectedIndex = nNewIndex
                ' Output is turned back on only if it was checked before the refresh.
                If bCheckOutputState Then
                    checkOutput.Checked = True
                    UpdateOutputDevice()
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Resolution, key type and audio channel changes all go through UpdateOutput, because each one
    ''' changes the output props.
    ''' </summary>
    Private Sub comboRes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboRes.SelectedIndexChanged
        UpdateOutput()
    End Sub

    Private Sub comboBoxKeyType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBoxKeyType.SelectedIndexChanged
        UpdateOutput()
    End Sub

    Private Sub comboBoxAud_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBoxAud.SelectedIndexChanged
        UpdateOutput()
    End Sub

    ''' <summary>
    ''' Forwards the chosen key input to the DL capture object. This happens only when the second or
    ''' a later key type is selected and the current output device has type 4; any error is ignored.
    ''' </summary>
    Private Sub comboBoxKeyInput_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboKeyInputDL.SelectedIndexChanged
        Try
            If comboBoxKeyType.SelectedIndex > 0 Then
                Dim currentOutput As CDeviceInfo
                currentOutput = comboOutput.SelectedItem

                If currentOutput.m_nType = Fix(4) Then
                    m_objDLCapture.VideoInput = comboKeyInputDL.SelectedItem
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills one ListView row from the engine entry at nIndex. Columns are name, in, out, file
    ''' start, media stop, format, full path and state. Each subitem is overwritten if present and
    ''' appended otherwise, so a fresh row with only its text grows to eight columns in order.
    ''' </summary>
    Private Sub UpdateListItem(ByRef lvItem As ListViewItem, ByVal nIndex As Integer)
        Dim bsFileName As String = ""
        Dim bsState As String = ""

        Dim dblStartTime As Double = 0
        Dim dblStopTime As Double = 0
        Dim dblMediaStart As Double = 0
        Dim dblMediaStop As Double = 0

        Dim vVidProps As New MGPLAYOUTLib.MG_VID_PROPS
        Dim vVidInitialProps As New MGPLAYOUTLib.MG_VID_PROPS
        Dim vAudProps As New MGPLAYOUTLib.MG_AUD_PROPS

        Try
            m_objPlayout.GetFileName(nIndex, bsFileName)

            ' SetTargetFile changes the engine's shared target, and GetInOut and GetInitialProps
            ' read from it. Holding m_csSeeking keeps other code that locks the same object from
            ' retargeting in between. If any call fails, the remaining values keep their defaults
            ' of zero or empty.
            SyncLock m_csSeeking
                m_objPlayout.SetTargetFile(nIndex)

                Dim bIsSplit As Integer = 0
                m_objPlayout.GetInOut(dblStartTime, dblStopTime, dblMediaStop, bIsSplit)
                m_objPlayout.GetFileStartTime(nIndex, dblMediaStart)

                m_objPlayout.GetInitialProps(vVidProps, vAudProps, vVidInitialProps)

                m_objPlayout.GetFileProps(nIndex, "state", bsState)
            End SyncLock
        Catch ex As Exception
        End Try

        Dim strVid As String = vVidProps.nWidth.ToString() & "x" & vVidProps.nHeight.ToString() & "@" & vVidProps.dblRate.ToString("N2")

        If vVidProps.eInterlace = 3 Then
            strVid += "p"
        ElseIf vVidProps.eInterlace = 1 Then
            strVid += "i (PAL)"
        ElseIf vVidProps.eInterlace = 2 Then
            strVid += "i (NTSC)"
        End If

        ' The aspect ratio is appended only when both terms are non-zero, e.g. " 16:9".
        If Not (vVidProps.nAspectX = 0 OrElse vVidProps.nAspectY = 0) Then
            strVid = strVid & " " & vVidProps.nAspectX.ToString() & ":" & vVidProps.nAspectY.ToString()
        End If

        ' For example, 48000 Hz, 2 channels and 16 bits gives "48.00 KHz 2 Ch 16 Bit". Zero or
        ' negative channels replace the whole text with "No Audio".
        Dim strAud As String = (vAudProps.nSamplesPerSec / 1000).ToString("N2") & " KHz " & vAudProps.nChannels & " Ch " & vAudProps.nBitsPerSample & " Bit"

        If (vAudProps.nChannels <= 0) Then
            strAud = "No Audio"
        End If

        ' Shows just the file name. If FileInfo rejects the string, the full string is shown
        ' instead.
        Try
            Dim fileInfo As New FileInfo(bsFileName)
            lvItem.Text = fileInfo.Name
        Catch ex As Exception
            lvItem.Text = bsFileName
        End Try

        ' Tag keeps the engine index, and UpdateFileState and btSetInOut_Click read it back from
        ' here.
        lvItem.Tag = nIndex
        If lvItem.SubItems.Count > 1 Then
            lvItem.SubItems(1).Text = DBL2String(dblStartTime)
        Else
            lvItem.SubItems.Add(DBL2String(dblStartTime))
        End If

        Dim strStop As String

        strStop = DBL2String(dblStopTime)

        ' A stop before the start shows the media stop in parentheses. Equal times, e.g. both 0,
        ' show "N.A.".
        If dblStopTime < dblStartTime Then
            strStop = "(" + DBL2String(dblMediaStop) + ")"
        ElseIf (dblStopTime = dblStartTime) Then
            strStop = "N.A."
        End If

        If lvItem.SubItems.Count > 2 Then
            lvItem.SubItems(2).Text = strStop
        Else
            lvItem.SubItems.Add(strStop)
        End If

        If lvItem.SubItems.Count > 3 Then
            lvItem.SubItems(3).Text = DBL2String(dblMediaStart)
        Else
            lvItem.SubItems.Add(DBL2String(dblMediaStart))
        End If

        If lvItem.SubItems.Count > 4 Then
            lvItem.SubItems(4).Text = DBL2String(dblMediaStop)
        Else
            lvItem.SubItems.Add(DBL2String(dblMediaStop))
        End If

        If lvItem.SubItems.Count > 5 Then
            lvItem.SubItems(5).Text = strVid + ", " + strAud
        Else
            lvItem.SubItems.Add(strVid + ", " + strAud)
        End If

        If lvItem.SubItems.Count > 6 Then
            lvItem.SubItems(6).Text = bsFileName
        Else
            lvItem.SubItems.Add(bsFileName)
        End If

        If lvItem.SubItems.Count > 7 Then
            lvItem.SubItems(7).Text = bsState
        Else
            lvItem.SubItems.Add(bsState)
        End If

    End Sub

    ''' <summary>
    ''' When the engine's file count differs from the row count, the whole list is rebuilt.
    ''' Otherwise only the state column is refreshed, which is cheaper on each tick.
    ''' </summary>
    Private Sub timerList_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerList.Tick
        Dim nListCount As Integer

        m_objPlayout.GetFileCount(nListCount)

        If nListCount <> listFiles.Items.Count Then
            UpdateList()
        Else
            UpdateFileState()
        End If
    End Sub

    ''' <summary>
    ''' Refreshes column 7 of every row from the engine's "state" property, using the index stored
    ''' in the row's Tag. It writes only when the text differs, and a row that fails is skipped.
    ''' </summary>
    Private Sub UpdateFileState()
        Dim nIndex As Integer
        Dim bsState As String

        Dim i As Integer
        For i = 0 To listFiles.Items.Count - 1
            Try
                nIndex = Fix(listFiles.Items(i).Tag)
                m_objPlayout.GetFileProps(nIndex, "state", bsState)

                If Not (listFiles.Items(i).SubItems.Item(7).Text = bsState) Then
                    listFiles.Items(i).SubItems.Item(7).Text = bsState
                End If
            Catch ex As Exception

            End Try

        Next
    End Sub

    ''' <summary>
    ''' Makes listFiles match the engine playlist. Existing rows are reused by position, missing
    ''' rows are appended, and extra rows are removed from the end.
    ''' </summary>
    Private Sub UpdateList()
        Dim nListCount As Integer = 0
        m_objPlayout.GetFileCount(nListCount)
        Dim i As Integer
        For i = 0 To nListCount - 1
            If (listFiles.Items.Count > i) Then
                Dim lvItem As ListViewItem = listFiles.Items(i)
                UpdateListItem(lvItem, i)
            Else
                Dim lvItem As ListViewItem = listFiles.Items.Add("")
                UpdateListItem(lvItem, i)
            End If

            Try
                m_objPlayout.SetTargetFile(i)
                Dim bsFile As String
                m_objPlayout.GetFileName(i, bsFile)

                ' Thumbnails are cached in imageListPreview by file name, so a frame is fetched
                ' only for names not yet present.
                If Not (imageListPreview.Images.ContainsKey(bsFile)) Then
                    Dim nFrame As Integer = 0
                    Dim dblStart As Double
                    Dim dblStop As Double
                    Dim nFlags As Integer
                    m_objPlayout.GetInOut(dblStart, dblStop, dblStop, nFlags)
                    ' GetVideoFrame returns a GDI bitmap handle taken at the in point. FromHbitmap
                    ' makes a managed copy, so the handle is released with DeleteObject right
                    ' after.
                    m_objPlayout.GetVideoFrame(dblStart, dblStart, nFrame)

                    imageListPreview.Images.Add(bsFile, System.Drawing.Image.FromHbitmap(New IntPtr(nFrame)))
                    DeleteObject(New IntPtr(nFrame))
                End If
            Catch ex As Exception

            End Try
        Next

        While listFiles.Items.Count > nListCount
            listFiles.Items.RemoveAt(listFiles.Items.Count - 1)
        End While

        ' Width -2 is the ListView autosize setting. Column 7 is left at its current width.
        listFiles.Columns(0).Width = -2
        listFiles.Columns(1).Width = -2
        listFiles.Columns(2).Width = -2
        listFiles.Columns(3).Width = -2
        listFiles.Columns(4).Width = -2
        listFiles.Columns(5).Width = -2
        listFiles.Columns(6).Width = -2

    End Sub

    ''' <summary>
    ''' Adds every selected file; with checkInOut set, each one gets the same in and out points from
    ''' the text boxes. The list is refreshed even when the dialog is cancelled.
    ''' </summary>
    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        Dim dlg As OpenFileDialog = New OpenFileDialog()

        dlg.Multiselect = True
        dlg.Filter = "Media Files (*.avi,*.mxf,*.asf,*.wmv,*.mov,*.mp4,*.m4v,*.f4v,*.mpg,*.mpeg,*.mp2,*.m2v,*.m2t,*.mts,*.ml-tse,*.ml-live,*.ts,*.vob,*.mkv,*.dv,*.bmp,*.jpg,*.tga,*.png)|*.avi;*.mxf;*.asf;*.wmv;*.mov;*.mp4;*.m4v;*.f4v;*.mpg;*.mpeg;*.mp2;*.m2v;*.m2t;*.mts;*.m2ts;*.ts;*.vob;*.ml-tse;*.ml-live;*.mkv;*.dv;*.bmp;*.jpg;*.tga;*.png|Audio Files (*.mp3,*.wav,*.wma,*.aiff,*.aif)|*.mp3;*.wav;*.wma;*.aiff;*.aif|Playlist Files (*.mlp)|*.mlp|Live Sources (*.ml-live)|*.ml-live|Filter Graph (*.grf)|*.grf|All Files|*.*"

        If dlg.ShowDialog(Me) = DialogResult.OK Then
            Dim i As Integer
            For i = 0 To dlg.FileNames.Length - 1
                If checkInOut.Checked Then
                    Dim lStart As Long
                    Dim lStop As Long

                    lStart = String2RT(textBoxIn.Text)
                    lStop = String2RT(textBoxOut.Text)

                    AddFile(dlg.FileNames(i), lStart, lStop)
                Else
                    AddFile(dlg.FileNames(i), -1, -1)
                End If
            Next i
        End If

        UpdateList()
        UpdateAllFiles()
    End Sub


    ''' <summary>
    ''' Adds the sink text as a playlist entry, optionally with in and out points. It appends one
    ''' row directly instead of rebuilding the list, and reports any error.
    ''' </summary>
    Private Sub buttonAddSink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonAddSink.Click
        Try
            Dim nIndex As Integer = 0
            m_objPlayout.AddFile(comboBoxMGSink.Text, nIndex)

            If checkInOut.Checked Then
                Dim lStart As Long = String2RT(textBoxIn.Text)
                Dim lStop As Long = String2RT(textBoxOut.Text)

                m_objPlayout.SetTargetFile(nIndex)
                m_objPlayout.SetInOut(lStart / DS_ONESEC, lStop / DS_ONESEC, 0)
            End If

            ' update the list
            Dim lvItem As ListViewItem = listFiles.Items.Add("")
            UpdateListItem(lvItem, nIndex)
            listFiles.Columns(0).Width = -2
            listFiles.Columns(1).Width = -2
            listFiles.Columns(2).Width = -2
            listFiles.Columns(3).Width = -2
            listFiles.Columns(4).Width = -2
            listFiles.Columns(5).Width = -2
            listFiles.Columns(6).Width = -2

            UpdateAllFiles()

        Catch ex As Exception

            MessageBox.Show(Me, "Error add '" + comboBoxMGSink.Text + "' MG Sink:" + vbLf + vbLf + ex.ToString(), "MediaLooks MG Playout Demo")

        End Try
    End Sub

    ''' <summary>
    ''' Empties the engine and the list, disables output until a device is picked again, closes
    ''' capture and re-initializes the engine, then refills the device list and restores the preview
    ''' setting.
    ''' </summary>
    Private Sub btResetAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btResetAll.Click
        Try
            comboRes.Enabled = True
            m_objPlayout.Close()
            listFiles.Items.Clear()
            UpdateAllFiles()
            checkOutput.Checked = False
            checkOutput.Enabled = False
            comboOutput.Enabled = False

            CloseCapture()

            Try
                ' a failed Init is reported, and the output list is still filled
                m_objPlayout.Init(New Object(), "Playout C#")
            Catch ex As Exception
                MessageBox.Show(Me, "Error initialize MediaLooks MG Playout module:" + ChrW(10) + ex.ToString(), "MediaLooks MG Playout Demo")
            End Try

            Fill_and_CheckCapture()

            m_objPlayout.EnableVideo(0, Bool2Int(checkPreview.Checked))

        Catch ex As Exception
            ' continue even if AddRef and Release were called in construction or destruction of COM object
        End Try
    End Sub

    ''' <summary>
    ''' Starts playback and then turns on position updates for the file being played. On error it
    ''' returns before timerPos is enabled.
    ''' </summary>
    Private Sub btPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPlay.Click
        Try
            ' Targets -1 before reading position and duration. When the position has reached the
            ' duration, playback restarts from the first file.
            m_objPlayout.SetTargetFile(-1)

            Dim lCurrentPosition As Long = 0
            m_objPlayout.GetCurrentPosition(lCurrentPosition)

            Dim lDuration As Long = 0
            m_objPlayout.GetDuration(lDuration)

            If (lCurrentPosition >= lDuration) Then
                m_objPlayout.SetPlayedFile(0)
            End If

            m_objPlayout.Start(0)
            btPause.Text = "Pause"
        Catch ex As Exception
            MessageBox.Show(Me, "Error start playing:" + ChrW(10) + ex.ToString(), "MediaLooks MG Playout Demo")
            Return
        End Try

        timerPos.Enabled = True
        Dim nPlayedFile As Integer = 0
        m_objPlayout.GetPlayedFile(nPlayedFile)
        UpdateCurrentFile(nPlayedFile)
    End Sub

    ''' <summary>
    ''' Toggles between pause and resume based on the engine state. Resume calls Start(1), while
    ''' btPlay_Click calls Start(0).
    ''' </summary>
    Private Sub btPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPause.Click
        Try
            Dim infoObject As MGPLAYOUTLib.MGO_INFO
            m_objPlayout.GetInfo(infoObject)

            If infoObject.eState = MGPLAYOUTLib.eMGState.MGStatePaused Then
                m_objPlayout.Start(1)
                btPause.Text = "Pause"
            Else
                m_objPlayout.Pause()
                btPause.Text = "Continue"
            End If
        Catch ex As Exception
            MessageBox.Show(Me, "Error pause playing:" + vbLf + ex.ToString(), "MediaLooks MG Playout Demo")
        End Try
    End Sub

    ''' <summary>
    ''' Stops worker threads and the engine, resets the pause caption and ends level logging.
    ''' </summary>
    Private Sub btStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btStop.Click
        Try
            If Not (m_theThread1 Is Nothing) Then
                m_theThread1.Interrupt()
            End If

            If Not (m_theThread2 Is Nothing) Then
                m_theThread2.Interrupt()
            End If

            m_objPlayout.Stop()
            btPause.Text = "Pause"

            ' Closing and clearing m_fileLevel stops OnSampleData from writing levels.
            If Not (m_fileLevel Is Nothing) Then m_fileLevel.Close()
            m_fileLevel = Nothing

        Catch ex As Exception
            MessageBox.Show(Me, "Error stop playing:" + vbLf + ex.ToString(), "MediaLooks MG Playout Demo")
        End Try
    End Sub

    ''' <summary>
    ''' Applies in and out points to the first selected row. Both boxes are round-tripped through
    ''' String2RT and RT2String, so they show the parsed value.
    ''' </summary>
    Private Sub btSetInOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSetInOut.Click
        If (listFiles.SelectedItems.Count > 0) Then
            Dim lStop As Long = String2RT(textBoxOut.Text)
            textBoxOut.Text = RT2String(lStop)

            Dim lStart As Long
            lStart = String2RT(textBoxIn.Text)
            textBoxIn.Text = RT2String(lStart)

            Try
                m_objPlayout.SetTargetFile(Fix(listFiles.SelectedItems(0).Tag))
                m_objPlayout.SetInOut(lStart / DS_ONESEC, lStop / DS_ONESEC, 0)

                Dim strFile As String
                m_objPlayout.GetFileName(Fix(listFiles.SelectedItems(0).Tag), strFile)
                ' Drops the cached thumbnail so UpdateList fetches a new one at the new in point.
                imageListPreview.Images.RemoveByKey(strFile)

                ' The row index is saved before UpdateList, which may remove and add rows.
                ' Afterwards the same row is reselected and the selection handler is called
                ' directly.
                Dim i As Integer = listFiles.SelectedIndices(0)
                UpdateList()

                listFiles.Items(i).Selected = True
                listFiles_SelectedIndexChanged(sender, e)

            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' On Enter, reformats the out box to the value that String2RT parsed.
    ''' </summary>
    Private Sub textBoxOut_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (e.KeyCode = Keys.Enter) Then
            Dim lStop As Long
            lStop = String2RT(textBoxOut.Text)
            textBoxOut.Text = RT2String(lStop)

        End If
    End Sub

    ''' <summary>
    ''' On Enter, reformats the in box the same way as the out box.
    ''' </summary>
    Private Sub textBoxIn_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (e.KeyCode = Keys.Enter) Then
            Dim lStart As Long
            lStart = String2RT(textBoxIn.Text)
            textBoxIn.Text = RT2String(lStart)
        End If
    End Sub

End Class

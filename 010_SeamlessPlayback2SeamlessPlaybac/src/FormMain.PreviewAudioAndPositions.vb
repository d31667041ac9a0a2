' These handlers tie the form's preview, audio, positioning and character-generator controls to
' the playout, preview and character-generator objects. comboBoxPreviewType picks the target:
' index 0 sends full-screen, audio and statistics calls to m_objPlayout, and any other index sends
' them to m_objPreview. The positioning code calls SetTargetFile before reading or seeking: -1
' covers the whole file list and a file index covers one file. Most of these sequences hold
' m_csSeeking so the target cannot change partway through. While a slider is dragged, only labels
' are updated, and the seek happens when mouse capture is released. Most handlers discard
' exceptions in empty Catch blocks.
Imports MGPLAYOUTLib
Imports MGCORELib
Imports MGDECKLINKLib
Imports MLCAPTUREASFLib
Imports AVICAPTURELib
Imports RTMPCAPTURELib
Imports MLGRABBERLib
Imports MLCHARGENLib
Imports DVCAPTURELib
Imports System.Drawing
Imports System
Imports System.IO
Imports Microsoft.Win32

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "Preview"
    ''' <summary>
    ''' A click on the preview panel only leaves full screen. FullScreen is called only when IsFS is
    ''' nonzero, so the IIf always passes 0 and the handler never turns full screen on.
    ''' </summary>
    Private Sub panelPreview_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panelPreview.MouseDown
        Try

            If comboBoxPreviewType.SelectedIndex = 0 Then
                'Toggle Full Screen option about Playout output 
                Dim IsFS As Integer
                IsFS = 0
                ' IsFS starts at 0, so nothing is switched if the call leaves the value unchanged.
                m_objPlayout.IsFullScreen(0, IsFS)
                'Playout output in FullScreen -> switch it back
                If IsFS Then m_objPlayout.FullScreen(0, IIf(IsFS <> 0, 0, 1))

            Else
                'Toggle Full Screen option about Preview 
                Dim IsFS As Integer
                IsFS = 0
                m_objPreview.IsFullScreen(0, IsFS)
                'preview in FullScreen -> switch it back
                If IsFS Then m_objPreview.FullScreen(0, IIf(IsFS <> 0, 0, 1))
            End If

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Timer refresh of the video and audio statistics labels for the selected object. The playout
    ''' and preview objects fill structures from two different libraries, which is why there are two
    ''' pairs of variables with the same fields.
    ''' </summary>
    Private Sub timerStat_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerStat.Tick
        Try
            Dim vstatOpt As MGPLAYOUTLib.MG_VID_QUALITY
            Dim AstatOpt As MGPLAYOUTLib.MG_AUD_QUALITY
            Dim vstatPrev As MGCORELib.MG_VID_QUALITY
            Dim AstatPrev As MGCORELib.MG_AUD_QUALITY
            If comboBoxPreviewType.SelectedIndex = 0 Then
                m_objPlayout.GetVideoQuality(vstatOpt)
                m_objPlayout.GetAudioQuality(AstatOpt)

                ' "00.00" pads to two integer digits and two decimals, so 7.5 shows as "07.50".
                ' "00000" pads the frame count to five digits, so 42 shows as "00042".
                labelVidQ.Text = "  " + _
                    "Rate: " + vstatOpt.dblAvgFrameRate.ToString("00.00") + "   " + _
                    "Frames: " + vstatOpt.dblFramesDrawn.ToString("00000") + "   " + _
                    "Jitter: " + vstatOpt.dblJitter.ToString("00.00") + "   " + _
                    "AS Off: " + vstatOpt.dblAvgSyncOffset.ToString("00.00") + "   " + _
                    "DS Off: " + vstatOpt.dblDevSyncOffset.ToString("00.00") + "   " + _
                    "Dropped: " + vstatOpt.dblFramesDroppedInRenderer.ToString("00")

                ' The audio figures are shown unformatted through CStr, with the units supplied by
                ' the label text.
                labelAudQ.Text = "  " + _
                    "Buffer: " + CStr(AstatOpt.nBufferDuration) + " msec" + "   " + _
                    "Break Count: " + CStr(AstatOpt.nBreakCount) + "   " + _
                    "Disc: " + CStr(AstatOpt.nDiscontinuities) + "   " + _
                    "Silence: " + CStr(AstatOpt.nSilenceDup) + " msec" + "   " + _
                    "Mode: " + CStr(AstatOpt.nMode) + "   " + _
                    "Fullness: " + CStr(AstatOpt.nBufferFullness) + "%"
            Else

                m_objPreview.GetVideoQuality(vstatPrev)
                m_objPreview.GetAudioQuality(AstatPrev)

                labelVidQ.Text = "  " + _
                    "Rate: " + vstatPrev.dblAvgFrameRate.ToString("00.00") + "   " + _
                    "Frames: " + vstatPrev.dblFramesDrawn.ToString("00000") + "   " + _
                    "Jitter: " + vstatPrev.dblJitter.ToString("00.00") + "   " + _
                    "AS Off: " + vstatPrev.dblAvgSyncOffset.ToString("00.00") + "   " + _
                    "DS Off: " + vstatPrev.dblDevSyncOffset.ToString("00.00") + "   " + _
                    "Dropped: " + vstatPrev.dblFramesDroppedInRenderer.ToString("00")

                labelAudQ.Text = "  " + _
                    "Buffer: " + CStr(AstatPrev.nBufferDuration) + " msec" + "   " + _
                    "Break Count: " + CStr(AstatPrev.nBreakCount) + "   " + _
                    "Disc: " + CStr(AstatPrev.nDiscontinuities) + "   " + _
                    "Silence: " + CStr(AstatPrev.nSilenceDup) + " msec" + "   " + _
                    "Mode: " + CStr(AstatPrev.nMode) + "   " + _
                    "Fullness: " + CStr(AstatPrev.nBufferFullness) + "%"
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each click opens a new, independent FormPreview window. Its m_pMGSrcObject is set to the
    ''' playout object before Show, so the window has its source when it first appears.
    ''' </summary>
    Private Sub buttonSecondPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonSecondPreview.Click
        Try
            Dim FormPrev As New FormPreview
            FormPrev.m_pMGSrcObject = m_objPlayout
            FormPrev.Show()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Every handler in this file reads the combo index, so changing it redirects later audio,
    ''' full-screen and statistics calls to the other object.
    ''' </summary>
    Private Sub comboBoxPreviewType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBoxPreviewType.SelectedIndexChanged
        UpdatePreview()
    End Sub
#End Region

#Region "Audio"

    ''' <summary>
    ''' Loads the checkbox, slider and label from the selected object's enabled flag and both
    ''' channel volumes, averaged. For example, volumes 0.6 and 0.8 average to 0.7, giving a slider
    ''' value of 70 when Maximum is 100 and a label of "70%".
    ''' </summary>
    Private Sub UpdateAudio()
        Try
            Dim fVolume0 As Double
            Dim fVolume1 As Double
            Dim nActive As Integer

            ' Zero by default, so the checkbox shows unchecked if the call does not write a value.
            nActive = 0
            If comboBoxPreviewType.SelectedIndex = 0 Then

                m_objPlayout.IsAudioEnabled(0, nActive)
                m_objPlayout.GetAudioVolume(0, 0, fVolume0)
                m_objPlayout.GetAudioVolume(0, 1, fVolume1)
            Else
                m_objPreview.IsAudioEnabled(0, nActive)
                m_objPreview.GetAudioVolume(0, 0, fVolume0)
                m_objPreview.GetAudioVolume(0, 1, fVolume1)
            End If
            Dim fVolume As Double
            checkBoxAudio.Checked = (nActive <> 0)
            fVolume = (fVolume0 + fVolume1) / 2
            trackBarAudio.Value = CInt(Fix(fVolume * trackBarAudio.Maximum))
            labelAudioVolume.Text = (fVolume * 100).ToString("N0") + "%"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' This handler is bound to Click, not CheckedChanged, so it runs only on user clicks. Setting
    ''' Checked from UpdateAudio does not send EnableAudio back to the object.
    ''' </summary>
    Private Sub checkBoxAudio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles checkBoxAudio.Click

        Try
            If comboBoxPreviewType.SelectedIndex = 0 Then
                m_objPlayout.EnableAudio(0, Bool2Int(checkBoxAudio.Checked))
            Else
                m_objPreview.EnableAudio(0, Bool2Int(checkBoxAudio.Checked))
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Maps the slider to a volume from 0 to 1 and applies it to both channels 0 and 1, which is
    ''' why UpdateAudio can average them. For example, Value 50 with Maximum 100 gives 0.5 and a
    ''' label of "50%".
    ''' </summary>
    Private Sub trackBarAudio_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackBarAudio.Scroll

        Try
            Dim fVolume As Double
            fVolume = CDbl(trackBarAudio.Value) / CDbl(trackBarAudio.Maximum)
            If comboBoxPreviewType.SelectedIndex = 0 Then
                m_objPlayout.SetAudioVolume(0, 0, fVolume)
                m_objPlayout.SetAudioVolume(0, 1, fVolume)
            Else
                m_objPreview.SetAudioVolume(0, 0, fVolume)
                m_objPreview.SetAudioVolume(0, 1, fVolume)
            End If
            labelAudioVolume.Text = (fVolume * 100).ToString("N0") + "%"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs again when the drag ends, so the final thumb position is applied.
    ''' </summary>
    Private Sub trackBarAudio_MouseCaptureChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trackBarAudio.MouseCaptureChanged
        trackBarAudio_Scroll(sender, e)
    End Sub

    ''' <summary>
    ''' Moves the thumb straight to the click point instead of paging. The 8 px margin at each end
    ''' is removed before scaling: with a width of 216 and X = 108, (100 * Maximum) / 200 gives half
    ''' of Maximum. The result is clamped to 0..Maximum. Setting Value does not raise Scroll, so the
    ''' volume is applied by the capture-change handler.
    ''' </summary>
    Private Sub trackBarAudio_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trackBarAudio.MouseDown
        Dim nPos As Integer
        Dim rc As Rectangle

        rc = trackBarAudio.ClientRectangle
        nPos = ((e.X - 8) * CDbl(trackBarAudio.Maximum)) / (rc.Width - 16)
        nPos = IIf(nPos > 0, nPos, 0)
        nPos = IIf(nPos < trackBarAudio.Maximum, nPos, trackBarAudio.Maximum)
        trackBarAudio.Value = nPos
    End Sub

#End Region

#Region "Audio VU Meter"

    ''' <summary>
    ''' Resets the target to -1, the whole-list target used for total duration. This keeps the gain
    ''' for channel 0 from going to whichever file the positioning code targeted last.
    ''' </summary>
    Private Sub trackBarLeft_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackBarLeft.Scroll
        Try
            m_objPlayout.SetTargetFile(-1)
            m_objPlayout.SetAudioGain(0, trackBarLeft.Value, 0)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same as the left slider, but for channel 1.
    ''' </summary>
    Private Sub trackBarRight_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackBarRight.Scroll
        Try
            m_objPlayout.SetTargetFile(-1)
            m_objPlayout.SetAudioGain(1, trackBarRight.Value, 0)
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Polls the left and right levels and turns them into bar widths. Values below -60 are raised
    ''' to -60, and -60..0 maps to 0..200 px. For example, -30 gives (30 * 200) \ 60 = 100 px, and
    ''' -45 gives 3000 \ 60 = 50 px.
    ''' </summary>
    Private Sub timerVU_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerVU.Tick
        Try
            Dim fLevelL As Double = 0
            Dim fLevelR As Double = 0

            m_objPlayout.SetTargetFile(-1)
            m_objPlayout.GetAudioLevel(0, fLevelL)
            m_objPlayout.GetAudioLevel(1, fLevelR)

            fLevelL = IIf(fLevelL > -60, fLevelL, -60)
            fLevelR = IIf(fLevelR > -60, fLevelR, -60)
            labelLevelLeft.Width = Fix(((fLevelL + 60) * 200) \ 60)
            labelLevelRight.Width = Fix(((fLevelR + 60) * 200) \ 60)

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Positioning"

    ''' <summary>
    ''' Makes nFile the selected file. Its index is stored in trackCurrent.Tag, which
    ''' trackCurrent_Scroll reads as the seek target. The method then shows the file's name with its
    ''' in and out points and highlights the matching list entry.
    ''' </summary>
    Private Sub UpdateCurrentFile(ByVal nFile As Integer)

        Try
            trackCurrent.Tag = nFile
            Dim sFName As String
            m_objPlayout.GetFileName(nFile, sFName)

            Dim fStart As Double = 0
            Dim fStop As Double = 0
            Dim fLength As Double = 0
            Dim nLoop As Integer = 0

            m_objPlayout.SetTargetFile(nFile)
            m_objPlayout.GetInOut(fStart, fStop, fLength, nLoop)
            ' FileInfo strips the directory. If the name is not a valid path, the exception is
            ' caught and the full string is kept.
            Try
                Dim fi As New FileInfo(sFName)
                sFName = fi.Name
            Catch ex As Exception
            End Try

            ' The label shows the out point normally. When stop is before start, it shows the file
            ' length in parentheses instead, and when stop equals start it shows "N.A.".
            Dim sOut As String
            sOut = DBL2String(fStop)
            If fStop < fStart Then
                sOut = "(" + DBL2String(fLength) + ")"
            ElseIf fStop = fStart Then
                sOut = "N.A."
            End If

            labelFile.Text = sFName + " [" + DBL2String(fStart) + "-" + sOut + "]"
            ' Each list item's Tag holds its file index. Only items whose Tag equals nFile get
            ' image 0 and the dark colours, and every other item is reset to the plain style.
            For i As Integer = 0 To (listFiles.Items.Count - 1)
                If CInt(Fix(listFiles.Items(i).Tag)) <> nFile Then
                    listFiles.Items(i).ImageIndex = -1
                    listFiles.Items(i).BackColor = Color.White
                    listFiles.Items(i).ForeColor = Color.Black
                Else
                    listFiles.Items(i).ImageIndex = 0
                    listFiles.Items(i).BackColor = Color.DimGray
                    listFiles.Items(i).ForeColor = Color.White
                End If

            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Under the seek lock, targets the whole list and shows the overall position against the total
    ''' duration on trackAll and labelPosAll.
    ''' </summary>
    Private Sub UpdateAllFiles()
        Try
            SyncLock (m_csSeeking)
                m_objPlayout.SetTargetFile(-1)
                Dim llDuration As Long = 0
                m_objPlayout.GetDuration(llDuration)

                Dim llPos As Long = 0
                m_objPlayout.GetCurrentPosition(llPos)

                trackAll.Value = IIf(llDuration > 0, CInt(Fix(llPos * trackCurrent.Maximum / llDuration)), 0)
                labelPosAll.Text = RT2String(llPos) + " / " + RT2String(llDuration)
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when Checked is set in code, so the loop mode always follows the
    ''' checkbox state.
    ''' </summary>
    Private Sub checkLoop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkLoop.CheckedChanged
        Try
            m_objPlayout.SetPlayingMode(MGPLAYOUTLib.eMGPlayingMode.mgPlayingModeLoop, Bool2Int(checkLoop.Checked))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Updates the position display in two phases. The whole-list display is refreshed unless
    ''' trackAll is being dragged. The per-file display is refreshed only when neither slider is
    ''' dragged, so the timer never moves a thumb the user is holding.
    ''' </summary>
    Private Sub UpdatePos()
        Try

            'Get Current Playing file
            Dim nPlayedFile As Integer = 0
            m_objPlayout.GetPlayedFile(nPlayedFile)

            'Check if current selected file is playing one 
            If nPlayedFile <> CInt(Fix(trackCurrent.Tag)) Then
            End If
            If Not trackAll.Capture Then 'Not seeking with all files
                SyncLock (m_csSeeking)
                    m_objPlayout.SetTargetFile(-1)
                    Dim llDuration As Long = 0
                    m_objPlayout.GetDuration(llDuration)

                    Dim llPos As Long = 0
                    m_objPlayout.GetCurrentPosition(llPos)

                    ' Scales position/duration onto the slider. A Tag of 0 on labelPosAll shows
                    ' elapsed / total, and any other value shows the time remaining.
                    trackAll.Value = IIf(llDuration > 0, CInt(Fix(llPos * trackAll.Maximum / llDuration)), 0)
                    If (CInt(Fix(labelPosAll.Tag)) = 0) Then
                        labelPosAll.Text = RT2String(llPos) + " / " + RT2String(llDuration)
                    Else
                        labelPosAll.Text = "Rest: " + RT2String(llDuration - llPos)
                    End If

                    ' During a file conversion, progress is position as a percentage of duration
                    ' using integer division, so 30 s of 120 s shows 25%. When the ASF capture
                    ' reports it has stopped, buttonConvert_Click is called to finish the
                    ' conversion.
                    If m_bFileConvert Then
                        labelFileConvert.Text = "CONVERSION: " + ((llPos * 100) \ llDuration).ToString + "%"
                        Dim minf As MLCAPTUREASFLib.MGO_INFO
                        m_objASFCapture.GetInfo(minf)
                        If minf.eState = MLCAPTUREASFLib.eMGState.mgStateStopped Then
                            buttonConvert_Click(New Object, New EventArgs)
                        End If
                    End If
                End SyncLock
            End If

            If Not (trackCurrent.Capture) AndAlso Not trackAll.Capture Then
                SyncLock (m_csSeeking)

                    ' Targets the file actually playing, so the position read next is relative to
                    ' that file rather than the whole list.
                    m_objPlayout.SetTargetFile(nPlayedFile)
                    Dim llPosInFile As Long = 0
                    m_objPlayout.GetCurrentPosition(llPosInFile)

                    Dim fStart As Double = 0
                    Dim fStop As Double = 0
                    Dim fLength As Double = 0
                    Dim nLoop As Integer = 0

                    ' DS_ONESEC converts the position into the seconds used by GetInOut. An out
                    ' point of zero or below means there is no out point, so the length is used:
                    ' stop 0 with length 90 gives stop 90. An out point beyond the length extends
                    ' it: stop 100 with length 90 gives length 100.
                    Dim llCurPos As Double = llPosInFile / DS_ONESEC
                    m_objPlayout.GetInOut(fStart, fStop, fLength, nLoop)
                    If (fStop <= 0) Then
                        fStop = fLength
                    ElseIf (fStop > fLength) Then
                        fLength = fStop
                    End If

                    ' The slider shows current position / length. The remaining time is measured
                    ' to the out point, not to the end of the file.
                    trackCurrent.Value = IIf(fLength > 0, CInt(Fix(llCurPos * trackCurrent.Maximum / fLength)), 0)
                    If (CInt(Fix(labelPosCur.Tag)) = 0) Then
                        labelPosCur.Text = DBL2String(llCurPos) + " / " + DBL2String(fLength)
                    Else
                        labelPosCur.Text = "Rest: " + DBL2String(fStop - llCurPos)
                    End If

                End SyncLock
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub timerPos_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerPos.Tick
    End Sub

    ''' <summary>
    ''' Ignored during conversion. Maps the slider onto the selected file's duration. While
    ''' dragging, only the label changes. On release, the position is clamped to the in/out range
    ''' and a seek is made.
    ''' </summary>
    Private Sub trackCurrent_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackCurrent.Scroll
        Try

            If (m_bFileConvert) Then Exit Sub
            SyncLock (m_csSeeking)
                m_objPlayout.SetTargetFile(CInt(Fix(trackCurrent.Tag)))
                Dim llDuration As Long = 0
                m_objPlayout.GetDuration(llDuration)

                Dim llPos As Long = (trackCurrent.Value * llDuration) / trackCurrent.Maximum
                labelPosCur.Text = RT2String(llPos) + " / " + RT2String(llDuration)
                If Not trackCurrent.Capture Then
                    Dim fStart As Double = 0
                    Dim fStop As Double = 0
                    Dim fLength As Double = 0
                    Dim nLoop As Integer = 0
                    m_objPlayout.GetInOut(fStart, fStop, fLength, nLoop)

                    ' The in and out points are converted from seconds to position units. The out
                    ' clamp applies only when an out point is set (above zero), and the in clamp
                    ' comes last. For example, with in 10 s and out 50 s, a release at 80 s seeks
                    ' to 50 s, and a release at 5 s seeks to 10 s.
                    Dim llIn As Long = CLng(fStart * DS_ONESEC)
                    Dim llOut As Long = CLng(fStop * DS_ONESEC)
                    If (llOut > 0) Then
                        llPos = IIf(llPos > llOut, llOut, llPos)
                    End If
                    llPos = IIf(llPos < llIn, llIn, llPos)
                    Dim llGap As Long = 0
                    m_objPlayout.SetPositions(llPos, 1, llGap, 0)

                End If
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Releasing the mouse ends capture, so Scroll runs with Capture false and performs the seek.
    ''' </summary>
    Private Sub trackCurrent_MouseCaptureChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trackCurrent.MouseCaptureChanged
        trackCurrent_Scroll(sender, e)
    End Sub


    ''' <summary>
    ''' Same flow as trackCurrent_Scroll, but over the whole list with target -1 and no in/out
    ''' clamping.
    ''' </summary>
    Private Sub trackAll_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackAll.Scroll
        Try

            If (m_bFileConvert) Then Exit Sub
            SyncLock (m_csSeeking)

                m_objPlayout.SetTargetFile(-1)
                Dim llDuration As Long = 0
                m_objPlayout.GetDuration(llDuration)

                Dim llPos As Long = (trackAll.Value * llDuration) / trackAll.Maximum
                labelPosAll.Text = RT2String(llPos) + " / " + RT2String(llDuration)
                If Not trackAll.Capture Then
                    Dim llGap As Long = 0
                    m_objPlayout.SetPositions(llPos, 1, llGap, 0)

                End If
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Releasing the mouse ends capture and triggers the whole-list seek.
    ''' </summary>
    Private Sub trackAll_MouseCaptureChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trackAll.MouseCaptureChanged
        trackAll_Scroll(sender, e)
    End Sub

    ''' <summary>
    ''' Jumps the thumb to the click point, allowing a 12 px margin at each end. With a width of 224
    ''' and X = 112, the value is half of Maximum, clamped to 0..Maximum. The seek happens when
    ''' capture is released, not here.
    ''' </summary>
    Private Sub trackCurrent_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trackCurrent.MouseDown
        Dim nPos As Integer
        Dim rc As Rectangle

        rc = trackCurrent.ClientRectangle
        nPos = ((e.X - 12) * CDbl(trackCurrent.Maximum)) / (rc.Width - 24)
        nPos = IIf(nPos > 0, nPos, 0)
        nPos = IIf(nPos < trackCurrent.Maximum, nPos, trackCurrent.Maximum)
        trackCurrent.Value = nPos
    End Sub

    ''' <summary>
    ''' Same click-to-position mapping as trackCurrent, with the same 12 px margins.
    ''' </summary>
    Private Sub trackAll_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trackAll.MouseDown
        Dim nPos As Integer
        Dim rc As Rectangle

        rc = trackAll.ClientRectangle
        nPos = ((e.X - 12) * CDbl(trackAll.Maximum)) / (rc.Width - 24)
        nPos = IIf(nPos > 0, nPos, 0)
        nPos = IIf(nPos < trackAll.Maximum, nPos, trackAll.Maximum)
        trackAll.Value = nPos
    End Sub

#End Region

#Region "CG"

    ''' <summary>
    ''' Only acts when a character generator exists. It toggles the form width between ending 10 px
    ''' after the preview panel and ending 10 px after the template panel. It also swaps the arrow
    ''' text and keeps the button 10 px from the right edge.
    ''' </summary>
    Private Sub buttonCG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCG.Click


        If m_objMLCharGen IsNot Nothing Then

            If Me.Width > (panelTemplate.Location.X + panelTemplate.Width) Then
                'Compress template panel
                Me.Width = panelPreview.Location.X + panelPreview.Width + 10
                Dim sName As String
                sName = buttonCG.Text
                sName = sName.Replace("<<", ">>")
                buttonCG.Text = sName
            Else
                'Expand template panel
                Me.Width = panelTemplate.Location.X + panelTemplate.Width + 10
                Dim sName As String
                sName = buttonCG.Text
                sName = sName.Replace(">>", "<<")
                buttonCG.Text = sName
            End If
            Dim pt As Point
            pt = buttonCG.Location
            pt.X = Me.Width - 10 - buttonCG.Width
            buttonCG.Location = pt
        End If
    End Sub


    ''' <summary>
    ''' Lists the .ml-cgc files in the folder, skipping names that contain "Demo", and then appends
    ''' "&lt;Browse&gt;". Because that entry is always added, the first item is selected and
    ''' m_sDemoPath is set even when the folder has no templates.
    ''' </summary>
    Private Sub FillFileLists(ByVal _sPath As String)
        comboBoxCGDemoFile.Items.Clear()
        Dim dir As New System.IO.DirectoryInfo(_sPath)
        Dim pFiles() As System.IO.FileInfo = dir.GetFiles("*.ml-cgc")
        For Each pFile As System.IO.FileInfo In pFiles
            If pFile.Name.IndexOf("Demo") >= 0 Then Continue For
            comboBoxCGDemoFile.Items.Add(pFile.Name)
        Next
        comboBoxCGDemoFile.Items.Add("<Browse>")
        If comboBoxCGDemoFile.Items.Count > 0 Then
            comboBoxCGDemoFile.SelectedIndex = 0
            m_sDemoPath = _sPath
        End If
    End Sub

    ''' <summary>
    ''' GetValue returns Nothing when the key is missing, and the If(...) turns that into 0. When
    ''' DemoPath is empty the combo is not refilled, so the Count test below sees the existing
    ''' items.
    ''' </summary>
    Private Sub UpdateDemoMode()
        'Demo Mode
        Dim nDemoMode As Integer = CInt(Fix(If(Registry.GetValue("HKEY_CURRENT_USER\Software\MediaLooks\MLCharGen", "DemoMode", 0), 0)))
        checkBoxCGDemo.Checked = IIf(Fix(nDemoMode) > 0, True, False)

        'Demo Path
        Dim sPath As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\MediaLooks\MLCharGen", "DemoPath", ""))
        If sPath <> "" Then FillFileLists(sPath)


        ' The template panel is enabled only outside demo mode and only when the combo has
        ' entries. Demo mode also disables the config and property-page buttons.
        If ((checkBoxCGDemo.Checked = False) AndAlso (comboBoxCGDemoFile.Items.Count > 0)) Then
            panelTemplate.Enabled = True
        Else
            panelTemplate.Enabled = False
        End If

        buttonCGConfig.Enabled = Not checkBoxCGDemo.Checked
        buttonCGShowPP.Enabled = Not checkBoxCGDemo.Checked
    End Sub

    ''' <summary>
    ''' Re-applies each CG checkbox's current state by calling its handler with Nothing, so those
    ''' handlers cannot rely on sender or e.
    ''' </summary>
    Private Sub UpdateCheckState()
        checkBoxCGLogo_CheckedChanged(Nothing, Nothing)
        checkBoxCGTitle_CheckedChanged(Nothing, Nothing)
        checkBoxCGStocks_CheckedChanged(Nothing, Nothing)
        checkBoxCGNews_CheckedChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Disables all five controls first, then enables only those whose composition name appears in
    ''' the character generator's list. Controls for compositions that are absent stay disabled.
    ''' </summary>
    Private Sub UpdateCompositions()
        Try
            checkBoxCGLogo.Enabled = False
            checkBoxCGTitle.Enabled = False
            checkBoxCGStocks.Enabled = False
            checkBoxCGNews.Enabled = False
            buttonCGShowBanner.Enabled = False
            Dim count As Integer = 0
            m_objMLCharGen.CompositionsGetCount(count)
            For i As Integer = 0 To count - 1
                Dim sDescription As String
                Dim name As String
                m_objMLCharGen.CompositionsGetByIndex(i, name, sDescription)
                If name = "logo" Then
                    checkBoxCGLogo.Enabled = True
                End If
                If name = "title" Then
                    checkBoxCGTitle.Enabled = True
                End If
                If name = "news" Then
                    checkBoxCGNews.Enabled = True
                End If
                If name = "stocks-n-weather" Then
                    checkBoxCGStocks.Enabled = True
                End If
                If name = "banner" Then
                    buttonCGShowBanner.Enabled = True
                End If
            Next i
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class

' Drives the main form's playlist panel and its output side: list selection, playback switching,
' reordering, removal and saving or loading of the playlist through m_objPlayout, plus device
' output, network streaming and preview routing. Each list item's Tag holds that file's index
' inside m_objPlayout, and after each change UpdateList rebuilds the view so row order tracks that
' index. Fill_and_CheckCapture creates the capture objects once, fills comboOutput with
' CDeviceInfo entries and enables the output and streaming panels, and the output and streaming
' handlers then use those same fields. StopCapture followed by Close, as in CloseCapture, shuts
' all of them down. Nearly every library call sits in its own Try, so a failing library leaves the
' rest of the form working.
Imports System
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Drawing
Imports System.IO

Imports MGPLAYOUTLib
Imports MGCORELib
Imports MLCHARGENLib
Imports DVCAPTURELib
Imports MGDECKLINKLib
Imports MLCAPTUREASFLib
Imports AVICAPTURELib
Imports RTMPCAPTURELib
Imports System.Drawing.Imaging

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "Events from Player"

    ''' <summary>
    ''' Makes the selected file the playout's target, reads its in/out points, and uses the returned
    ''' file name as the key into imageListPreview for the thumbnail. The in/out button is enabled
    ''' even if those calls throw.
    ''' </summary>
    Private Sub listFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles listFiles.SelectedIndexChanged
        If (listFiles.SelectedItems.Count > 0) Then
            Dim dInPoint As Double = 0
            Dim dOutPoint As Double = 0
            Dim dDuration As Double = 0
            Dim nType As Integer = 0
            Dim sImageKey As String = ""
            Try
                ' Fix truncates the Tag to the whole-number file index the playout expects.
                m_objPlayout.SetTargetFile(Fix(listFiles.SelectedItems(0).Tag))
                m_objPlayout.GetInOut(dInPoint, dOutPoint, dDuration, nType)
                m_objPlayout.GetFileName(Fix(listFiles.SelectedItems(0).Tag), sImageKey)
            Catch ex As Exception
            End Try
            btSetInOut.Enabled = True

            'If preview is not empty then try to preview image
            Dim nIndex As Integer = imageListPreview.Images.IndexOfKey(sImageKey)
            If (nIndex >= 0) Then
                pictureBoxPreview.Image = imageListPreview.Images(nIndex)
                ' Forces a collection so bitmaps from earlier selections that are no longer
                ' referenced are reclaimed now rather than later.
                System.GC.Collect()
                System.GC.WaitForPendingFinalizers()
            End If
            pictureBoxPreview.Visible = True
            ' This pair ends with the preview above its sibling controls in z-order.
            pictureBoxPreview.SendToBack()
            pictureBoxPreview.BringToFront()
        Else
            ' With nothing selected, the in/out editor is disabled and the preview is hidden.
            btSetInOut.Enabled = False
            pictureBoxPreview.Visible = False
        End If
    End Sub 'listFiles_SelectedIndexChanged

    ''' <summary>
    ''' Double-click switches playback to the clicked file and then re-runs the selection handler so
    ''' the in/out state and thumbnail match it.
    ''' </summary>
    Private Sub listFiles_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles listFiles.DoubleClick
        If listFiles.SelectedItems.Count > 0 Then
            Try
                m_objPlayout.SetPlayedFile(Fix(listFiles.SelectedItems(0).Tag))
                Dim pInfo As MGPLAYOUTLib.MGO_INFO
                m_objPlayout.GetInfo(pInfo)
                ' Start(0) is called only when the player is idle; if it is playing or paused, it
                ' keeps that state with the new file.
                If Not (pInfo.eState = MGPLAYOUTLib.eMGState.eMGState_Playing Or pInfo.eState = MGPLAYOUTLib.eMGState.eMGState_Paused) Then
                    m_objPlayout.Start(0)
                End If
                listFiles_SelectedIndexChanged(sender, e)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Delete routes to the same removal code as the Remove button and the context-menu item.
    ''' </summary>
    Private Sub listFiles_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles listFiles.KeyDown
        If e.KeyCode = Keys.Delete Then
            buttonRemove_Click(sender, e)
        End If
    End Sub

    Private Sub listFiles_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles listFiles.MouseClick
        If e.Button = MouseButtons.Right Then
            ' PointToScreen converts the list-relative click point to screen coordinates, so the
            ' menu opens at the cursor.
            contextMenuFile.Show(listFiles.PointToScreen(e.Location))
        End If
    End Sub

    Private Sub refereshListToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles refereshListToolStripMenuItem.Click
        UpdateList()
    End Sub

    ''' <summary>
    ''' Switches the played file without the idle-start check, so a stopped player stays stopped.
    ''' </summary>
    Private Sub switchToFileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles switchToFileToolStripMenuItem.Click
        If listFiles.SelectedItems.Count > 0 Then
            Try
                m_objPlayout.SetPlayedFile(Fix(listFiles.SelectedItems(0).Tag))
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Passes the file index to the trimmer dialog. The dialog's player settings are copied to the
    ''' playout only on OK, and the dialog's player is closed after either result.
    ''' </summary>
    Private Sub trimmerColorsDialogToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles trimmerColorsDialogToolStripMenuItem.Click
        If listFiles.SelectedItems.Count > 0 Then
            Try
                m_formTrimmer.m_nFile = Fix(listFiles.SelectedItems(0).Tag)
                If m_formTrimmer.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    m_objPlayout.ApplyPropsChanges(m_formTrimmer.m_nFile, m_formTrimmer.m_pMGPlayer)
                End If
                m_formTrimmer.m_pMGPlayer.Close()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Removes the file from the playout and from the view, rebuilds the list, and reselects the
    ''' same row position. Example: with 3 rows, removing row 2 leaves 2 rows, so 2 becomes 1 and
    ''' the new last row is selected; removing row 0 selects the row that moved into position 0.
    ''' </summary>
    Private Sub buttonRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonRemove.Click, removeFileToolStripMenuItem.Click
        If listFiles.SelectedItems.Count > 0 Then
            Try
                Dim nSelectedId As Integer = listFiles.SelectedIndices(0)

                m_objPlayout.RemoveFile(Fix(listFiles.SelectedItems(0).Tag))
                listFiles.Items.Remove(listFiles.SelectedItems(0))

                UpdateList()
                If (nSelectedId >= listFiles.Items.Count) Then
                    nSelectedId -= 1
                End If
                ' An empty list would make nSelectedId -1, so selection is skipped.
                If listFiles.Items.Count <> 0 Then
                    listFiles.Items(nSelectedId).Selected = True
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Moves the file one place earlier in the playout by its Tag index; the guard keeps row 0 from
    ''' moving. Example: the file in row 3 moves to index 2, and after the rebuild the highlight
    ''' moves from row 3 to row 2.
    ''' </summary>
    Private Sub buttonUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonUp.Click
        If listFiles.SelectedItems.Count > 0 AndAlso listFiles.SelectedIndices(0) > 0 Then
            Try
                Dim nSelectedId As Integer = listFiles.SelectedIndices(0)
                m_objPlayout.ChangeFileIndex(Fix(listFiles.SelectedItems(0).Tag), _
                    CInt(Fix(listFiles.SelectedItems(0).Tag)) - 1, 0)
                ' The rebuild must come before reselecting, because the rows are recreated in the
                ' playout's new order.
                UpdateList()
                listFiles.Items(nSelectedId).Selected = False
                listFiles.Items(nSelectedId - 1).Selected = True
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Mirror of buttonUp_Click: moves the file one place later, and the guard keeps the last row
    ''' from moving.
    ''' </summary>
    Private Sub buttonDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonDown.Click
        If listFiles.SelectedItems.Count > 0 AndAlso listFiles.SelectedIndices(0) < listFiles.Items.Count - 1 Then
            Try
                Dim nSelectedId As Integer = listFiles.SelectedIndices(0)
                m_objPlayout.ChangeFileIndex(Fix(listFiles.SelectedItems(0).Tag), _
                    CInt(Fix(listFiles.SelectedItems(0).Tag)) + 1, 0)
                UpdateList()
                listFiles.Items(nSelectedId).Selected = False
                listFiles.Items(nSelectedId + 1).Selected = True
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' SaveList returns the whole playlist as text in sPlaylist, which is then written to the
    ''' chosen file. If SaveList fails, a message is shown and no file is created; errors from Write
    ''' are ignored.
    ''' </summary>
    Private Sub buttonSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonSave.Click
        If saveFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim sPlaylist As String = Nothing
            Try
                m_objPlayout.SaveList(sPlaylist)
            Catch ex As Exception
                MessageBox.Show(Me, _
                    "Error save playlist to '" + saveFileDialog.FileName + "' file.", _
                    "AlnoDex Playout Demo")
                Exit Sub
            End Try
            ' StreamWriter creates the file or overwrites an existing one.
            Dim sw As New StreamWriter(saveFileDialog.FileName)
            Try
                sw.Write(sPlaylist)
            Catch ex As Exception
            End Try
            ' Close is outside the Try, so the file is closed even when Write throws.
            sw.Close()
        End If
    End Sub


    ''' <summary>
    ''' Loads a playlist from the chosen file and reapplies the keep-aspect checkbox to the player
    ''' afterwards.
    ''' </summary>
    Private Sub buttonLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonLoad.Click
        If openFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Try
                m_objPlayout.LoadList(openFileDialog.FileName)
                m_objPlayout.KeepAspect(0, Bool2Int(checkKeepAspect.Checked))
            Catch ex As Exception
                MessageBox.Show(Me, _
                    "Error load playlist from '" + openFileDialog.FileName + "' file. Check file format", _
                    "AlnoDex Playout Demo")
            End Try
            ' These run even when loading failed, so the devices are enumerated again and the list
            ' shows whatever the playout now holds.
            Fill_and_CheckCapture()
            UpdateList()

            If listFiles.Items.Count > 0 Then
                ' This collection is bound to listFiles, so adding index 0 selects the first row
                ' and raises SelectedIndexChanged, which loads its preview.
                Dim SelectedLists As New ListView.SelectedIndexCollection(listFiles)
                SelectedLists.Clear()
                SelectedLists.Add(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The current panel width tells which layout is showing: wider than 300 means expanded, so the
    ''' panel collapses to 273 wide; otherwise it expands to 818.
    ''' </summary>
    Private Sub buttonExpand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonExpand.Click
        If panelList.Width > 300 Then
            panelList.Width = 273
            panelList.Height = 397
            listFiles.Width = 273
            listFiles.Left = 0
            listFiles.Top = 0
            panelControls.Left = 0
            panelControls.Top = listFiles.Height + 8

            panelList.BorderStyle = BorderStyle.None
            panelList.BackColor = Color.White

            buttonExpand.Text = ">>"
        Else
            panelList.Width = 818
            panelList.Height = 413
            listFiles.Width = 800
            listFiles.Left = 8
            listFiles.Top = 8
            ' Centres the buttons under the list. Example: a 400-wide control panel gets Left =
            ' (818 - 400) / 2 = 209.
            panelControls.Left = CInt((panelList.Width - panelControls.Width) / 2)
            panelControls.Top = listFiles.Height + 16

            panelList.BorderStyle = BorderStyle.FixedSingle
            panelList.BackColor = Color.WhiteSmoke

            buttonExpand.Text = "<<"
        End If
    End Sub

#End Region

#Region "Push to file, network streaming and output"


    ''' <summary>
    ''' Rebuilds the output device list and prepares the ASF and RTMP objects. Each library has its
    ''' own Try, so one that fails to load does not stop the others from being enumerated.
    ''' </summary>
    Private Sub Fill_and_CheckCapture()
        'Initialize output
        panelOutput.Enabled = False
        checkOutput.Checked = False
        comboOutput.Items.Clear()

        Try
            ' The object is created only once and reused on later calls, for example after each
            ' playlist load.
            If m_objDVCapture Is Nothing Then
                m_objDVCapture = New DVCAPTURELib.CoDVTapeCaptureClass()
            End If
            Dim nCount As Integer = 0

            m_objDVCapture.GetAvailableDeviceCount(nCount)

            For i As Integer = 0 To nCount - 1
                Dim sName As String = Nothing
                m_objDVCapture.GetDeviceName(i, sName)
                comboOutput.Items.Add(New CDeviceInfo(Fix(2), sName, 0, sName))
            Next
        Catch ex As Exception
        End Try

        Try
            If m_objDLCapture Is Nothing Then
                m_objDLCapture = New MGDECKLINKLib.CoDeckLinkSinkClass()
            End If
            Dim nCount As Integer = 0
            m_objDLCapture.GetAvailableDeviceCount(nCount, MGDECKLINKLib.eMGDeviceType.eMGDeviceType_Sink)
            For i As Integer = 0 To nCount - 1
                Dim sName As String = Nothing
                m_objDLCapture.GetDeviceName(i, sName, MGDECKLINKLib.eMGDeviceType.eMGDeviceType_Sink)

                Dim nCountLines As Integer = 0
                ' SetDevice has to come before GetLinesCount and GetLineName, which query the
                ' current device. Each line then becomes its own type-4 entry with index j, shown
                ' as "Name [Line]".
                m_objDLCapture.SetDevice(sName, MGDECKLINKLib.eMGDeviceType.eMGDeviceType_Sink)
                m_objDLCapture.GetLinesCount(nCountLines, MGDECKLINKLib.eMGDeviceType.eMGDeviceType_Sink)
                For j As Integer = 0 To nCountLines - 1
                    Dim sLineName As String = Nothing
                    m_objDLCapture.GetLineName(j, sLineName, MGDECKLINKLib.eMGDeviceType.eMGDeviceType_Sink)

                    comboOutput.Items.Add(New CDeviceInfo(Fix(4), sName, j, sName + " [" + sLineName + "]"))
                Next
            Next
        Catch ex As Exception
        End Try

        ' The output controls are enabled only when at least one entry was found. The first entry
        ' becomes the default, and output stays unchecked so enumeration never starts a device.
        If comboOutput.Items.Count > 0 Then
            panelOutput.Enabled = True
            checkOutput.Enabled = True
            comboOutput.Enabled = True
            checkOutput.Checked = False

            comboOutput.SelectedIndex = 0
        End If

        'Initialize ASF streaming
        Try
            ' Checks ASF support by doing a test Init against the playout at 2048 * 1024 =
            ' 2,097,152 bit/s. The streaming panel and the convert button are enabled only if that
            ' Init succeeds, and the object is closed again right after.
            If m_objASFCapture Is Nothing Then
                m_objASFCapture = New MLCAPTUREASFLib.CoMLCaptureASFClass()
            End If
            m_objASFCapture.Close()

            Dim pASFProps As New MLCAPTUREASFLib.ASF_PROPS
            m_objASFCapture.GetASFProps(pASFProps)
            pASFProps.nBitrate = 2048 * 1024
            m_objASFCapture.SetASFProps(pASFProps)

            m_objASFCapture.Init(m_objPlayout, "")

            panelStreaming.Enabled = True
            buttonConvert.Enabled = True

            m_objASFCapture.Close()
        Catch ex As Exception
        End Try


        ' The RTMP object is only created and closed here. Nothing in the UI depends on whether
        ' this succeeds.
        Try
            If m_objFMECapture Is Nothing Then
                m_objFMECapture = New RTMPCAPTURELib.CoRTMPCaptureClass()
            End If
            m_objFMECapture.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Handles Click, so Checked already holds the new state. Unchecking stops ASF streaming.
    ''' Checking sets the bitrate and lossless flag, enables HTTP publishing on the chosen port, and
    ''' then runs Init and Start.
    ''' </summary>
    Private Sub checkBoxNetwork_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles checkBoxHTTP.Click
        If Not checkBoxHTTP.Checked Then
            Try
                m_objASFCapture.Stop()
            Catch ex As Exception
            End Try
        Else
            Try
                Dim pProps As MLCAPTUREASFLib.ASF_PROPS
                m_objASFCapture.GetASFProps(pProps)
                ' numericBitrate is read in kilobits. Example: 1500 becomes 1,536,000 bit/s.
                pProps.nBitrate = CInt(Fix(numericBitrate.Value)) * 1024
                pProps.nFlags = MLCAPTUREASFLib.ASF_FLAGS.ASF_FLAG_LOSSLESS
                m_objASFCapture.SetASFProps(pProps)

                Dim pTimecode As New MLCAPTUREASFLib.MG_TIMECODE
                pTimecode.nHours = -1
                m_objASFCapture.SetStartTimecode(pTimecode)
                Dim publishProps As New MLCAPTUREASFLib.PUBLISH_PROPS
                publishProps.bHTTPStreaming = 1
                publishProps.nHTTPPort = CInt(Fix(numericPort.Value))
                m_objASFCapture.SetPublishProps(publishProps)

                m_objASFCapture.Init(m_objPlayout, "MG ASF Capture")
                m_objASFCapture.Start(0)
            Catch ex As Exception
                MessageBox.Show(Me, _
                    "Error start WMV sreaming:" + ControlChars.Lf + ControlChars.Cr + ex.ToString(), _
                    "AlnoDex MG Playout Demo")
                ' Setting Checked in code does not raise Click, so this reset does not re-enter
                ' the handler and does not call Stop.
                checkBoxHTTP.Checked = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The RTMP path passes numericBitrate unscaled as the video bitrate, unlike the ASF path, and
    ''' fixes audio at 96. timerStreaming runs only while streaming started successfully.
    ''' </summary>
    Private Sub checkBoxRTMP_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles checkBoxRTMP.Click
        If Not checkBoxRTMP.Checked Then
            Try
                m_objFMECapture.Stop()
            Catch ex As Exception
            End Try
            timerStreaming.Enabled = False
        Else
            Try
                Dim pProps As New RTMPCAPTURELib.MG_RTMP_ENCODE_PROPS
                pProps.nVideoBitrate = CInt(Fix(numericBitrate.Value))
                pProps.nAudioBitrate = 96
                pProps.eEncodeType = CType(0, RTMPCAPTURELib.eMGRT_EncodeType)
                m_objFMECapture.SetEncodingProps(pProps, "")
                ' The text box holds the RTMP target that is passed as the file name.
                m_objFMECapture.SetFileName(textBoxRTMPLink.Text, 0)
                m_objFMECapture.Init(m_objPlayout, "MG RTMP Capture")
                m_objFMECapture.Start(1)
                timerStreaming.Enabled = True
            Catch ex As Exception
                MessageBox.Show(Me, _
                    "Error start RTMP sreaming:" + ControlChars.Lf + ControlChars.Cr + ex.ToString(), _
                    "AlnoDex MG Playout Demo")
                checkBoxRTMP.Checked = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Wired to both CheckedChanged and Click, so a user click runs this twice. UpdateOutputDevice
    ''' closes the sink before reopening it, so the second run repeats the same setup. Changes to
    ''' Checked made in code raise only CheckedChanged. Turning output off closes both sink types,
    ''' whichever was active.
    ''' </summary>
    Private Sub checkOutput_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles checkOutput.CheckedChanged, checkOutput.Click
        If Not checkOutput.Checked Then
            Try
                m_objDLCapture.Close()
            Catch ex As Exception
            End Try
            Try
                m_objDVCapture.Close()
            Catch ex As Exception
            End Try
        Else
            UpdateOutputDevice()
        End If
    End Sub

    ''' <summary>
    ''' Starts output on the selected entry according to its type tag (2 = DV, 4 = per-line sink).
    ''' It closes the previous session first, starts the new one, and restarts the playout preview.
    ''' Any error outside the keying block shows a message and unchecks output, which closes both
    ''' sinks.
    ''' </summary>
    Private Sub UpdateOutputDevice()
        Try
            ' An empty selection leaves pDevice as Nothing, and the resulting exception goes to
            ' the outer Catch.
            Dim pDevice As CDeviceInfo = DirectCast(comboOutput.SelectedItem, CDeviceInfo)
            If pDevice.m_nType = Fix(2) Then
                Try
                    m_objDVCapture.Close()
                Catch ex As Exception
                End Try

                m_objDVCapture.SelectDevice(pDevice.ToString())

                m_objDVCapture.Init(m_objPlayout, "MG DV Sink")
                m_objDVCapture.Start(1)
                m_objPlayout.RestartPreview()
            ElseIf pDevice.m_nType = Fix(4) Then
                Try
                    m_objDLCapture.Close()
                Catch ex As Exception
                End Try

                m_objDLCapture.SetDevice(pDevice.m_sDevice, MGDECKLINKLib.eMGDeviceType.eMGDeviceType_Sink)
                m_objDLCapture.SetLine(pDevice.m_nOutput, MGDECKLINKLib.eMGDeviceType.eMGDeviceType_Sink)

                m_objDLCapture.Init(m_objPlayout, "MG DeckLink Sink")
                m_objDLCapture.Start(1)
                m_objPlayout.RestartPreview()

                'Update Input Keying 
                Try
                    ' Key type 0 turns alpha blending off. Type 1 sets AlphaBlendModeOn to 0 and
                    ' any other type sets it to 1, using the key input chosen in comboKeyInputDL
                    ' at full alpha 255. A keying error resets the type to 0 and exits while the
                    ' output keeps running.
                    If comboBoxKeyType.SelectedIndex = 0 Then
                        m_objDLCapture.set_AlphaBlendModeOff()
                    Else
                        m_objDLCapture.AlphaBlendModeOn = IIf(comboBoxKeyType.SelectedIndex = 1, 0, 1)
                        m_objDLCapture.VideoInput = comboKeyInputDL.SelectedItem
                        m_objDLCapture.AlphaLevel = 255
                    End If
                Catch ex As Exception
                    comboBoxKeyType.SelectedIndex = 0
                    Exit Sub
                End Try

            End If
        Catch ex As Exception
            MessageBox.Show(Me, _
                "Error start output to external device.", _
                "AlnoDex MG Playout Demo")
            checkOutput.Checked = False
        End Try
    End Sub

    ''' <summary>
    ''' Shows the key-input combo that fits the device type, and while output is on it switches the
    ''' live output to the new entry.
    ''' </summary>
    Private Sub comboOutput_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim pDevice As CDeviceInfo = DirectCast(comboOutput.SelectedItem, CDeviceInfo)
        If pDevice.m_nType = Fix(4) Then
            comboKeyInputDL.Visible = True
            comboKeyInputDL.Enabled = True
            comboKeyInputBF.Visible = False
        Else
            comboKeyInputDL.Enabled = False
            comboKeyInputBF.Enabled = False
        End If
        If checkOutput.Checked Then
            UpdateOutputDevice()
        End If
    End Sub

    ''' <summary>
    ''' Stops every capture object that exists. Each call has its own Try, so one failure does not
    ''' skip the rest.
    ''' </summary>
    Private Sub StopCapture()
        If Not m_objDLCapture Is Nothing Then
            Try
                m_objDLCapture.Stop()
            Catch ex As Exception
            End Try
        End If
        If Not m_objDVCapture Is Nothing Then
            Try
                m_objDVCapture.Stop()
            Catch ex As Exception
            End Try
        End If
        If Not m_objASFCapture Is Nothing Then
            Try
                m_objASFCapture.Stop()
            Catch ex As Exception
            End Try
        End If
        If Not m_objFMECapture Is Nothing Then
            Try
                m_objFMECapture.Stop()
            Catch ex As Exception
            End Try
        End If
        If Not m_objAVICapture Is Nothing Then
            Try
                m_objAVICapture.Stop()
            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Stops before closing, then clears the output UI. Unchecking raises CheckedChanged, which
    ''' calls Close on the sinks again inside its own Try.
    ''' </summary>
    Private Sub CloseCapture()
        StopCapture()

        If Not m_objDLCapture Is Nothing Then
            Try
                m_objDLCapture.Close()
            Catch ex As Exception
            End Try
        End If
        If Not m_objDVCapture Is Nothing Then
            Try
                m_objDVCapture.Close()
            Catch ex As Exception
            End Try
        End If
        If Not m_objASFCapture Is Nothing Then
            Try
                m_objASFCapture.Close()
            Catch ex As Exception
            End Try
        End If
        If Not m_objFMECapture Is Nothing Then
            Try
                m_objFMECapture.Close()
            Catch ex As Exception
            End Try
        End If
        If Not m_objAVICapture Is Nothing Then
            Try
                m_objAVICapture.Close()
            Catch ex As Exception
            End Try
        End If

        checkOutput.Checked = False
        comboOutput.Items.Clear()
        comboOutput.Enabled = False
    End Sub

#End Region

#Region "Preview Changed"
    ''' <summary>
    ''' Preview type 0 renders through the player itself. Any other type routes video and audio to
    ''' m_objPreview and turns off the player's own output so nothing renders twice. Type 2 starts
    ''' it with 1, and every other type with 0. m_objPreview is always closed first, so switching
    ''' back to type 0 tears it down; if that Close throws, nothing else is applied.
    ''' </summary>
    Private Sub UpdatePreview()
        Try
            m_objPreview.Close()
            Dim nType As Integer = comboBoxPreviewType.SelectedIndex
            If (nType = 0) Then
                m_objPlayout.EnableVideo(0, IIf(checkPreview.Checked, 1, 0))
                m_objPlayout.EnableAudio(0, Bool2Int(checkBoxAudio.Checked))
                m_objPlayout.KeepAspect(0, Bool2Int(checkKeepAspect.Checked))
            Else
                m_objPlayout.EnableVideo(0, 0)
                m_objPlayout.EnableAudio(0, 0)

                m_objPreview.Init(m_objPlayout, "MG Preview")
                m_objPreview.EnableVideo(0, Bool2Int(checkPreview.Checked))
                m_objPreview.EnableAudio(0, Bool2Int(checkBoxAudio.Checked))
                m_objPreview.KeepAspect(0, Bool2Int(checkKeepAspect.Checked))
                m_objPreview.Start(IIf(nType = 2, 1, 0))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sends the video toggle to whichever renderer the preview type selects. Both events are
    ''' handled, so a click sets the same value twice.
    ''' </summary>
    Private Sub checkPreview_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles checkPreview.CheckedChanged, checkPreview.Click
        Try
            If (comboBoxPreviewType.SelectedIndex = 0) Then
                m_objPlayout.EnableVideo(0, Bool2Int(checkPreview.Checked))
            Else
                m_objPreview.EnableVideo(0, Bool2Int(checkPreview.Checked))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sends full-screen to the renderer that is active for the current preview type.
    ''' </summary>
    Private Sub buttonFullScreen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonFullScreen.Click
        Try
            If (comboBoxPreviewType.SelectedIndex = 0) Then
                m_objPlayout.FullScreen(0, 1)
            Else
                m_objPreview.FullScreen(0, 1)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sends the keep-aspect setting to the active renderer; it handles Click, so Checked already
    ''' holds the new value.
    ''' </summary>
    Private Sub checkKeepAspect_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles checkKeepAspect.Click
        Try
            If (comboBoxPreviewType.SelectedIndex = 0) Then
                m_objPlayout.KeepAspect(0, Bool2Int(checkKeepAspect.Checked))
            Else
                m_objPreview.KeepAspect(0, Bool2Int(checkKeepAspect.Checked))
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class 'FormMain

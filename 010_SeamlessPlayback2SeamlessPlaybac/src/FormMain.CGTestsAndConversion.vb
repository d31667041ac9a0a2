' Drives the character-generator overlays, two playout stress tests, file conversion to ASF or
' AVI, background selection, frame capture and playlist tag insertion, all as event handlers on
' the main form. The CG checkbox handlers push each composition's state to m_objMLCharGen, and
' loading a configuration file re-runs them so a new file picks up the current checkbox states.
' The stress tests run on worker threads that drive m_objPlayout directly but route every control
' update through Me.Invoke. StartConversion and StopConversion act as a pair around the
' m_bFileConvert flag: one locks the UI and retunes playout for capture, and the other undoes each
' of those settings.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Microsoft.Win32


Imports MGPLAYOUTLib
Imports MGCORELib
Imports DVCAPTURELib
Imports MGDECKLINKLib
Imports MLCAPTUREASFLib
Imports MLGRABBERLib
Imports RTMPCAPTURELib
Imports AVICAPTURELib
Imports MLCHARGENLib
Imports System.Drawing.Imaging

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    Private Sub buttonCGShowPP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGShowPP.Click
        Try
            ' Passes the form's window handle as the owner of the properties page; any failure is
            ' ignored.
            m_objMLCharGen.ShowPropertiesPage(Me.Handle.ToInt32())
        Catch ex As Exception

        End Try
    End Sub

    Private Sub checkBoxCGDemo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxCGDemo.CheckedChanged
        ' Only a change the user makes while the checkbox has focus reaches the registry, so
        ' setting Checked from code leaves the stored DemoMode value alone.
        If checkBoxCGDemo.Focused Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\MediaLooks\MLCharGen", "DemoMode", Bool2Int(checkBoxCGDemo.Checked))
            ' The template panel is usable only outside demo mode and only when at least one
            ' template file is listed.
            If (Not checkBoxCGDemo.Checked AndAlso comboBoxCGDemoFile.Items.Count > 0) Then
                panelTemplate.Enabled = True
            Else
                panelTemplate.Enabled = False
            End If
            buttonCGConfig.Enabled = Not checkBoxCGDemo.Checked
            buttonCGShowPP.Enabled = Not checkBoxCGDemo.Checked
            System.Windows.Forms.MessageBox.Show("You need restart sample for changes to have effects", "MediaLooks Playout Demo")
        End If
    End Sub

    Private Sub buttonCGLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGLoad.Click
        Dim pszPath As String = ""
        ' The last combo item is the browse entry. With three items, indices 0 and 1 load a demo
        ' file from m_sDemoPath, and index 2 opens the file dialog. An empty combo gives -1 = -1
        ' and also opens the dialog.
        If (Not comboBoxCGDemoFile.SelectedIndex = comboBoxCGDemoFile.Items.Count - 1) Then
            pszPath = m_sDemoPath & "\" & comboBoxCGDemoFile.SelectedItem
        Else
            Dim dlgOpen As OpenFileDialog = New OpenFileDialog
            dlgOpen.Filter = "MediaLooks CG Config File (*.ml-cgc)|*.ml-cgc;*.ml-cgs"
            If dlgOpen.ShowDialog(Me) = DialogResult.OK Then
                pszPath = dlgOpen.FileName
            End If
        End If
        ' An empty path means the user cancelled the dialog, so nothing is loaded.
        If (Not pszPath = "") Then
            Try
                m_objMLCharGen.CompositionsLoadAll(pszPath, 0)
                UpdateCompositions()
                ' Re-runs each overlay handler so the newly loaded compositions take on the
                ' current checkbox states, then refreshes both lists in the CG config form.
                checkBoxCGLogo_CheckedChanged(sender, e)
                checkBoxCGTitle_CheckedChanged(sender, e)
                checkBoxCGStocks_CheckedChanged(sender, e)
                checkBoxCGNews_CheckedChanged(sender, e)
                m_formCG.UpdateList()
                m_formCG.UpdateCompositionsList()
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("Error load configuration file:" & ex.ToString(), "MediaLooks CG Demo")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fires on Click and is also called directly after a configuration load. If a call fails, the
    ''' checkbox is disabled, and nothing in this file enables it again.
    ''' </summary>
    Private Sub checkBoxCGLogo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxCGLogo.Click
        Try

            ' The checked state is carried only in the sign of the first time argument. With an
            ' enter time of 1.5 the call gets 1.5 when checked and -1.5 when unchecked, and the
            ' last argument stays 1.5 in both cases.
            Dim dblEnterTime As Double = Convert.ToDouble(numericEnterTime.Value)
            If Not checkBoxCGLogo.Checked Then
                dblEnterTime = -dblEnterTime
            End If

            m_objMLCharGen.CompositionsDisplay("logo", "", dblEnterTime, 0.0, Convert.ToDouble(numericEnterTime.Value))
        Catch ex As Exception
            checkBoxCGLogo.Enabled = False
        End Try
    End Sub
    Private Sub checkBoxCGTitle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxCGTitle.Click
        Try
            Dim dblEnterTime As Double = Convert.ToDouble(numericEnterTime.Value)
            If Not checkBoxCGTitle.Checked Then
                dblEnterTime = -dblEnterTime
            End If
            Dim pszTitle As String = textBoxTitle.Text
            ' An empty title sends an empty data string. Otherwise the text is wrapped as an
            ' element assignment, so "News" becomes title::text='News'.
            If (Not pszTitle = "") Then
                pszTitle = "title::text='" & pszTitle & "'"
            End If
            m_objMLCharGen.CompositionsDisplay("title", pszTitle, dblEnterTime, 0.0, Convert.ToDouble(numericEnterTime.Value))
        Catch ex As Exception
            checkBoxCGTitle.Enabled = False
        End Try
    End Sub

    Private Sub checkBoxCGStocks_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxCGStocks.Click
        Try

            ' Uses the same sign rule as the logo handler, here for the stocks-and-weather
            ' composition.
            Dim dblEnterTime As Double = Convert.ToDouble(numericEnterTime.Value)
            If Not checkBoxCGStocks.Checked Then
                dblEnterTime = -dblEnterTime
            End If

            m_objMLCharGen.CompositionsDisplay("stocks-n-weather", "", dblEnterTime, 0.0, Convert.ToDouble(numericEnterTime.Value))
        Catch ex As Exception
            checkBoxCGStocks.Enabled = False
        End Try
    End Sub

    Private Sub checkBoxCGNews_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxCGNews.Click
        Try

            ' Uses the same sign rule as the logo handler, here for the news composition.
            Dim dblEnterTime As Double = Convert.ToDouble(numericEnterTime.Value)
            If Not checkBoxCGNews.Checked Then
                dblEnterTime = -dblEnterTime
            End If

            m_objMLCharGen.CompositionsDisplay("news", "", dblEnterTime, 0.0, Convert.ToDouble(numericEnterTime.Value))
        Catch ex As Exception
            checkBoxCGNews.Enabled = False
        End Try
    End Sub

    Private Sub buttonCGShowBanner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGShowBanner.Click
        Try

            Dim pszContent As String = textBoxBannerContent.Text
            ' Turns line breaks into <br/> tags and drops carriage returns, so a Windows "a\r\nb"
            ' becomes "a<br/>b". Tabs become <tab/>.
            pszContent = pszContent.Replace(ControlChars.Lf, "<br/>")
            pszContent = pszContent.Replace(ControlChars.Cr, "")
            pszContent = pszContent.Replace(ControlChars.Tab, "<tab/>")
            ' Sets both banner elements in one data string: the title from its own text box and
            ' the content built above.
            Dim pszData As String = "banner-title::text='" & textBoxBannerTitle.Text & "' banner-content::text='" & pszContent & "'"

            ' Unlike the toggle handlers, this always passes a positive enter time and also passes
            ' the show time from numericShowTime. Errors are ignored silently.
            m_objMLCharGen.CompositionsDisplay("banner", _
                                               pszData, _
                                               Convert.ToDouble(numericEnterTime.Value), _
                                               Convert.ToDouble(numericShowTime.Value), _
                                               Convert.ToDouble(numericEnterTime.Value))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub buttonCGChangeTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGChangeTitle.Click
        ' Re-sends the title with the current checkbox state, which applies edited title text
        ' without toggling the overlay.
        checkBoxCGTitle_CheckedChanged(sender, e)
    End Sub

    Private Sub buttonCGBrowseWeather_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGBrowseWeather.Click
        Dim dlgOpen As OpenFileDialog = New OpenFileDialog()
        dlgOpen.InitialDirectory = m_sDemoPath
        dlgOpen.Filter = "Text Files (*.txt)|*.txt"

        If (dlgOpen.ShowDialog(Me) = DialogResult.OK) Then
            Try

                Dim dblEnterTime As Double = Convert.ToDouble(numericEnterTime.Value)
                ' The sign comes from the stocks checkbox, so loading new weather data keeps the
                ' composition's current visibility.
                If Not checkBoxCGStocks.Checked Then
                    dblEnterTime = -dblEnterTime
                End If
                ' Points the weather element of the shared stocks-and-weather composition at the
                ' chosen text file.
                Dim pszTexts As String = "weather::content='" & dlgOpen.FileName & "'"
                m_objMLCharGen.CompositionsDisplay("stocks-n-weather", _
                                                    pszTexts, _
                                                    dblEnterTime, 0.0, _
                                                    Convert.ToDouble(numericEnterTime.Value))
            Catch ex As Exception
                checkBoxCGStocks.Enabled = False
            End Try
        End If

    End Sub

    Private Sub buttonCGBrowseStocks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGBrowseStocks.Click
        Dim dlgOpen As OpenFileDialog = New OpenFileDialog()
        dlgOpen.InitialDirectory = m_sDemoPath
        dlgOpen.Filter = "Text Files (*.txt)|*.txt"

        If (dlgOpen.ShowDialog(Me) = DialogResult.OK) Then
            Try

                Dim dblEnterTime As Double = Convert.ToDouble(numericEnterTime.Value)
                If Not checkBoxCGStocks.Checked Then
                    dblEnterTime = -dblEnterTime
                End If
                ' Same composition as the weather browse above, but this sets the stocks element,
                ' and the sign again follows the stocks checkbox.
                Dim pszTexts As String = "stocks::content='" & dlgOpen.FileName & "'"
                m_objMLCharGen.CompositionsDisplay("stocks-n-weather", _
                                                    pszTexts, _
                                                    dblEnterTime, 0.0, _
                                                    Convert.ToDouble(numericEnterTime.Value))
            Catch ex As Exception
                checkBoxCGStocks.Enabled = False
            End Try
        End If
    End Sub

    Private Sub buttonCGBrowseNews_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGBrowseNews.Click
        Dim dlgOpen As OpenFileDialog = New OpenFileDialog()
        dlgOpen.InitialDirectory = m_sDemoPath
        dlgOpen.Filter = "Text Files (*.txt)|*.txt"

        If (dlgOpen.ShowDialog(Me) = DialogResult.OK) Then
            Try

                Dim dblEnterTime As Double = Convert.ToDouble(numericEnterTime.Value)
                ' The sign follows the news checkbox, so swapping the content file keeps the
                ' overlay's current visibility.
                If Not checkBoxCGNews.Checked Then
                    dblEnterTime = -dblEnterTime
                End If
                Dim pszTexts As String = "news::content='" & dlgOpen.FileName & "'"
                m_objMLCharGen.CompositionsDisplay("news", _
                                                    pszTexts, _
                                                    dblEnterTime, 0.0, _
                                                    Convert.ToDouble(numericEnterTime.Value))
            Catch ex As Exception
                checkBoxCGNews.Enabled = False
            End Try
        End If
    End Sub

    Private Sub buttonCGConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGConfig.Click
        ' Gives the config form the live character-generator object before showing it. Hide
        ' followed by Show(Me) re-shows the form with this form as owner even when it is already
        ' open.
        m_formCG.m_pMLCharGen = m_objMLCharGen
        m_formCG.Hide()
        m_formCG.Show(Me)
        m_formCG.UpdateList()
        m_formCG.UpdateCompositionsList()
    End Sub

    Private Sub buttonTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonTest.Click
        ' Acts as a toggle. A running worker is interrupted, and it then raises
        ' ThreadInterruptedException the next time it blocks, which ends its loop. Otherwise
        ' playout starts and a new worker begins.
        If ((Not m_theThread1 Is Nothing) AndAlso m_theThread1.IsAlive) Then
            If (Not m_theThread1 Is Nothing) Then
                m_theThread1.Interrupt()
            End If
        Else
            Try
                m_objPlayout.Start(0)
            Catch ex As Exception
            End Try
            ' Resets the iteration counter shown in the label before the worker starts counting.
            m_nTest1 = 0
            m_theThread1 = New Thread(New ThreadStart(AddressOf Me.ThreadTest1))
            m_theThread1.Start()
            labelTest.SendToBack()
            labelTest.Visible = True
            ' After SendToBack and BringToFront, the label sits on top of the other controls.
            labelTest.BringToFront()
        End If
    End Sub

    Private Sub ThreadTest1()
        Try
            ' Controls belong to the UI thread, so every update from this worker goes through
            ' Me.Invoke.
            Me.Invoke(New MethodInvoker(Sub() buttonTest.Text = "Stop Test 1"))
            While (1 = 1)
                m_nTest1 += 1
                Dim objRandom As New Random
                ' Draws a value from 0 to 999. Above 500, the label turns dark red and later
                ' green, and the worker sleeps that many milliseconds. Otherwise it only yields,
                ' which gives bursts of very fast file switches.
                Dim nCount As Integer = objRandom.Next(1000)
                Me.Invoke(New MethodInvoker(Sub()
                                                labelTest.BackColor = IIf(nCount > 500, Color.FromArgb(192, 0, 0), Color.Red)
                                                labelTest.Text = "TEST 1 - " & m_nTest1.ToString("0000")
                                            End Sub))

                Dim dwFilesCount As Integer = 0
                m_objPlayout.GetFileCount(dwFilesCount)
                Dim objFileRandom As New Random
                ' Picks a random playlist index in [0, count). With 5 files it is 0 to 4, and with
                ' 0 files Random.Next(0) returns 0.
                Dim dwFile As Integer = objFileRandom.Next(dwFilesCount)
                m_objPlayout.SetPlayedFile(dwFile)

                ' For example, nCount 742 holds the chosen file for 742 ms with the label green.
                If (nCount > 500) Then
                    Me.Invoke(New MethodInvoker(Sub() labelTest.BackColor = Color.Green))
                    Thread.Sleep(nCount)
                Else
                    Thread.Sleep(0)
                End If
            End While
        Catch ex As Exception
        End Try
        ' Kept in a separate Try so that a failed Invoke, for example on a disposed form, does not
        ' escape the thread.
        Try
            Me.Invoke(New MethodInvoker(Sub()
                                            buttonTest.Text = "Stress Test 1"
                                            labelTest.Visible = False
                                        End Sub))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub buttonTest2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonTest2.Click
        If ((Not m_theThread2 Is Nothing) AndAlso m_theThread2.IsAlive) Then
            If (Not m_theThread2 Is Nothing) Then
                m_theThread2.Interrupt()
            End If
        Else
            Try
                ' Playout is stopped before the playlist is emptied into m_arrFiles.
                m_objPlayout.Stop()
                Dim dwFilesCount As Integer = 0
                m_objPlayout.GetFileCount(dwFilesCount)

                ' With an empty playlist the test never starts, because the thread below is not
                ' created.
                If (dwFilesCount <= 0) Then
                    Exit Sub
                End If

                ReDim m_arrFiles(dwFilesCount - 1)
                ' Always reads and removes entry 0, so the playlist drains from the front and the
                ' array keeps the original order. A, B, C become m_arrFiles = {A, B, C}, and the
                ' playlist ends empty.
                For nI As Integer = 0 To dwFilesCount - 1
                    Dim pszFilename As String
                    m_objPlayout.GetFileName(0, pszFilename)
                    m_objPlayout.RemoveFile(0)
                    m_arrFiles(nI) = pszFilename
                Next nI

                m_nCurFile = 0
                Dim dwIndex As Integer = 0
                ' Loads only the first file, and m_nCurFile now points at the next one to play.
                m_objPlayout.AddFile(m_arrFiles(m_nCurFile), dwIndex)
                m_nCurFile += 1
                m_objPlayout.Start(1)
            Catch ex As Exception
            End Try
            UpdateList()
            m_nTest2 = 0
            m_theThread2 = New Thread(New ThreadStart(AddressOf Me.ThreadTest2))
            m_theThread2.Start()
            labelTest2.SendToBack()
            labelTest2.Visible = True
            labelTest2.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Each cycle waits 2 to 7 seconds, appends the next file, switches playback to it and removes
    ''' entry 0. The playlist therefore goes from one file to two and back to one.
    ''' </summary>
    Private Sub ThreadTest2()
        Try
            Me.Invoke(New MethodInvoker(Sub() buttonTest2.Text = "Stop Test 2"))
            While (1 = 1)
                m_nTest2 += 1
                Dim objRandom As New Random
                Dim nCount As Integer = objRandom.Next(5000)
                ' Wraps the index round the array. With 3 files, index 3 becomes 0, so the files
                ' play in a cycle.
                m_nCurFile = m_nCurFile Mod (m_arrFiles.GetLength(0))

                Thread.Sleep(nCount + 2000)
                ' Invoke runs synchronously, so the label shows m_nCurFile as it is at this point,
                ' before the increment below.
                Me.Invoke(New MethodInvoker(Sub() labelTest2.Text = "T2 - [" & m_arrFiles(m_nCurFile) & "] " & m_nTest2.ToString("0000")))
                Dim dwIndex As Integer = 0
                m_objPlayout.AddFile(m_arrFiles(m_nCurFile), dwIndex)
                ' Switches to the index that AddFile just returned, and only then removes the
                ' previous file at position 0.
                m_objPlayout.SetPlayedFile(dwIndex)
                m_objPlayout.RemoveFile(0)
                m_nCurFile += 1
                ' Refreshes the playlist view on the UI thread after each swap.
                Me.Invoke(New MethodInvoker(AddressOf UpdateList))
            End While
        Catch ex As Exception
        End Try
        Try
            Me.Invoke(New MethodInvoker(Sub()
                                            labelTest2.Visible = False
                                            buttonTest2.Text = "Stress Test 2"
                                        End Sub))
        Catch ex As Exception
        End Try
    End Sub
    Private Sub FormMain_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim strPath As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
            Try
                ' The in and out points are parsed once from the text boxes and applied to every
                ' dropped file. A failure shows its message and skips the files that remain.
                Dim dwIn As Long = String2RT(textBoxIn.Text)
                Dim dwOut As Long = String2RT(textBoxOut.Text)
                Dim nFiles As Integer = strPath.GetLength(0)
                For nI As Integer = 0 To nFiles - 1
                    AddFile(strPath(nI), dwIn, dwOut)
                Next nI
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    Private Sub FormMain_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Shows the copy cursor only for file drops, so other dragged data is refused.
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Function StartConversion() As Boolean
        ' Cancelling the save dialog returns False before any playout or capture setting is
        ' changed.
        If (saveFileConvert.ShowDialog(Me) <> DialogResult.OK) Then
            Return False
        End If

        ' Stops capture and playout, then turns off audio and rate keeping, clears the background
        ' and loops from file 0. StopConversion sets each of these back.
        StopCapture()
        m_objPlayout.Stop()
        m_objPlayout.EnableAudio(0, 0)
        m_objPlayout.KeepRate(0)
        m_objPlayout.SetBackground("none")
        m_objPlayout.SetPlayingMode(eMGPlayingMode.MGP_PM_LOOPALL, 0)
        m_objPlayout.SetPlayedFile(0)

        ' FilterIndex counts from 1, so the first filter entry in the save dialog selects ASF
        ' capture, and any other entry selects AVI.
        If (saveFileConvert.FilterIndex = 1) Then
            ' Closes any earlier ASF session before its properties are changed.
            m_objASFCapture.Close()
            Dim sAsfProps As MLCAPTUREASFLib.ASF_PROPS
            m_objASFCapture.GetASFProps(sAsfProps)
            ' The numeric value is taken as kilobits. For example, 500 becomes 512000, and any
            ' fractional part is cut off by Fix.
            sAsfProps.nBitrate = Fix(numericBitrate.Value) * 1024
            sAsfProps.nFlags = MLCAPTUREASFLib.ASF_FLAGS.ASF_FLAG_FILETIMESTAMP
            m_objASFCapture.SetASFProps(sAsfProps)

            m_objASFCapture.Init(m_objPlayout, "MG ASF Capture")

            Dim sTimeCode As MLCAPTUREASFLib.MG_TIMECODE
            m_objASFCapture.SetStartTimecode(sTimeCode)

            Dim sPublish As MLCAPTUREASFLib.PUBLISH_PROPS
            ' Sends the capture to the chosen file rather than to a publishing point.
            sPublish.bFileCapture = 1
            sPublish.bsFileName = saveFileConvert.FileName
            m_objASFCapture.SetPublishProps(sPublish)

            m_objASFCapture.Start(1)
        Else
            ' The AVI capture object is created on first use and reused after that.
            If m_objAVICapture Is Nothing Then
                m_objAVICapture = New AVICAPTURELib.CoAVICaptureClass()
            End If

            m_objAVICapture.Init(m_objPlayout, "MG AVI Capture")
            '-------------------------------------------
            Dim bsCodec As String = Nothing

            ' A first argument of 0 searches video codecs, and the matching SetVideoCodec follows.
            ' The names are tried in order, the first match wins, and if none is found or setting
            ' one fails, capture keeps its own default.
            m_objAVICapture.FindCodec(0, "xvid", 0, bsCodec)
            If (bsCodec Is Nothing) Then
                m_objAVICapture.FindCodec(0, "divx", 0, bsCodec)
            End If
            If (bsCodec Is Nothing) Then
                m_objAVICapture.FindCodec(0, "medialooks", 0, bsCodec)
            End If
            If (Not bsCodec Is Nothing) Then
                Try
                    m_objAVICapture.SetVideoCodec(bsCodec)
                Catch ex As Exception
                End Try
            End If

            '-------------------------------------------
            Dim bsACodec As String = Nothing
            ' A first argument of 1 searches audio codecs, tried by name in the order shown, with
            ' the same fallback to the default.
            m_objAVICapture.FindCodec(1, "layer-3", 0, bsACodec)
            If (bsACodec Is Nothing) Then
                m_objAVICapture.FindCodec(1, "mp3", 0, bsACodec)
            End If
            If (Not bsACodec Is Nothing) Then
                Try
                    m_objAVICapture.SetAudioCodec(bsACodec)
                Catch ex As Exception
                End Try
            End If
            '-------------------------------------------
            m_objAVICapture.SetFileName(saveFileConvert.FileName, 0)
            m_objAVICapture.Start(1)

        End If


        ' Playout starts only after the capture has started, and the playback, streaming and
        ' output controls are then locked until StopConversion runs.
        m_objPlayout.Start(1)
        labelFileConvert.Visible = True
        labelFileConvert.SendToBack()
        labelFileConvert.BringToFront()
        timerPos.Enabled = True
        trackAll.Enabled = False
        buttonConvert.Text = "Stop Conversion"
        btPlay.Enabled = False
        btPause.Enabled = False
        btStop.Enabled = False
        panelStreaming.Enabled = False
        panelOutput.Enabled = False
        trackCurrent.Enabled = False
        ' Resets the current-file display to entry 0, where conversion starts.
        UpdateCurrentFile(0)

        Return True
    End Function

    Private Sub StopConversion()
        timerPos.Enabled = False
        ' Both capture objects are closed whenever they exist, so this works whichever format was
        ' used.
        If (Not m_objASFCapture Is Nothing) Then
            m_objASFCapture.Close()
        End If
        If (Not m_objAVICapture Is Nothing) Then
            m_objAVICapture.Close()
        End If

        m_objPlayout.Stop()
        ' Restores the defaults changed in StartConversion: background, audio, rate keeping, first
        ' file, and the loop flag taken from checkLoop.
        m_objPlayout.SetBackground("bars")
        m_objPlayout.SetPlayedFile(0)
        m_objPlayout.EnableAudio(0, 1)
        m_objPlayout.KeepRate(1)
        m_objPlayout.SetPlayingMode(eMGPlayingMode.MGP_PM_LOOPALL, Bool2Int(checkLoop.Checked))

        trackAll.Enabled = True
        trackCurrent.Enabled = True
        btPlay.Enabled = True
        btPause.Enabled = True
        btStop.Enabled = True
        panelStreaming.Enabled = True
        ' The output panel comes back only when there is at least one output to choose.
        panelOutput.Enabled = comboOutput.Items.Count > 0
        buttonConvert.Text = "Convert to WMV or AVI File"
        ' Clears the flag here as well, so calling this from elsewhere also leaves the toggle in
        ' the stopped state.
        m_bFileConvert = False
        labelFileConvert.Visible = False
    End Sub

    Private Sub buttonConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonConvert.Click
        Try
            If (Not m_bFileConvert) Then
                ' The flag is set only when StartConversion returns True, so a cancelled dialog
                ' leaves the button in its start state. Exceptions from either path are shown in a
                ' message box.
                If (StartConversion()) Then
                    m_bFileConvert = True
                End If
            Else
                StopConversion()
                m_bFileConvert = False
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub comboBoxBack_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBoxBack.SelectedIndexChanged
        Dim szFile As String = ""
        ' Index 0 is the browse entry, and cancelling its dialog leaves the current background
        ' unchanged. Other items are passed to SetBackground as their text.
        If (comboBoxBack.SelectedIndex = 0) Then
            Dim dlgOpen As OpenFileDialog = New OpenFileDialog
            dlgOpen.Filter = "Media Files (*.avi,*.asf,*.wmv.*.mov,*.mpg,*.mpeg,*.ts,*.dv,*.bmp,*.jpg,*.tga)|*.avi;*.asf;*.wmv;*.mov;*.mpg;*.mpeg;*.ts;*.dv;*.bmp;*.jpg;*.tga|" & _
                                "Audio Files (*.mp3,*.wav,*.wma,*.aiff,*.aif)|*.mp3;*.wav;*.wma;*.aiff;*.aif|" & _
                                "Playlist Files (*.mlp)|*.mlp|All Files|*.*"

            If (dlgOpen.ShowDialog(Me) = DialogResult.OK) Then
                szFile = dlgOpen.FileName
            Else
                Exit Sub
            End If
        Else
            szFile = comboBoxBack.SelectedItem.ToString()
        End If
        Try
            m_objPlayout.SetBackground(szFile)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Error set '" & szFile & "' background." & vbLf & vbLf & "Note: DeckLink SDK not support backgrounds.")
        End Try
    End Sub

    Private Sub labelPosCur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelPosCur.Click
        ' The label's Tag is a 0/1 display flag that each click flips. UpdatePos reads it back.
        If (CInt(Fix(labelPosCur.Tag)) = 0) Then
            labelPosCur.Tag = 1
        Else
            labelPosCur.Tag = 0
        End If
        UpdatePos()
    End Sub

    Private Sub labelPosAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelPosAll.Click
        If (CInt(Fix(labelPosAll.Tag)) = 0) Then
            labelPosAll.Tag = 1
        Else
            labelPosAll.Tag = 0
        End If
        UpdatePos()
    End Sub

    Private Sub checkBoxNoCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxNoCheck.CheckedChanged
        Try
            ' Passes the checkbox state as 0 or 1; errors are ignored.
            m_objPlayout.NoFileCheck(Bool2Int(checkBoxNoCheck.Checked))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub buttonCaptureFrame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCaptureFrame.Click
        Try
            Dim dwHandle As Integer = 0
            ' Receives a bitmap handle as an integer. FromHbitmap makes a managed copy, so the GDI
            ' handle can be freed with DeleteObject afterwards, whether or not the user saves.
            m_objPlayout.CaptureVideoFrame(dwHandle)
            Dim hbitmap As IntPtr = New IntPtr(dwHandle)
            Dim bmpFrame As Bitmap = Image.FromHbitmap(hbitmap)

            Dim dlgSave As SaveFileDialog = New SaveFileDialog
            dlgSave.Filter = "PNG Files (*.png)|*.png"
            dlgSave.DefaultExt = ".png"
            ' The PNG is written only when a file is chosen; cancelling still frees the handle
            ' below.
            If (dlgSave.ShowDialog(Me) = DialogResult.OK) Then
                bmpFrame.Save(dlgSave.FileName, ImageFormat.Png)
            End If

            hbitmap = New IntPtr(dwHandle)
            DeleteObject(hbitmap)

        Catch ex As Exception
        End Try
    End Sub

    Private Sub timerStreaming_Tick_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerStreaming.Tick
        Dim dwStateEncode As MG_RTMP_ENCODE_STAT
        Dim dwStateNetwork As MG_RTMP_ENCODE_STAT
        Dim dwPublishState As MG_RTMP_PBL_STAT

        Try
            ' Each tick queries encode, network and publish statistics from the streaming capture
            ' object; errors are ignored.
            m_objFMECapture.GetRTMPStatistics(dwStateEncode, dwStateNetwork, dwPublishState)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button1.Click
        ' Hide followed by Show brings the form back up even when it is already open.
        m_formBA.Hide()
        m_formBA.Show()
    End Sub

    Private Sub buttonAddTag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonAddTag.Click
        If (comboBoxTag.Text <> "") Then
            Dim pszTag As String = comboBoxTag.Text
            ' Adds angle brackets only where they are missing. "pause" becomes "<pause>", "<pause"
            ' becomes "<pause>", and "<pause>" stays as it is.
            If (comboBoxTag.Text.Substring(0, 1) <> "<") Then
                pszTag = "<" & pszTag
            End If
            If (comboBoxTag.Text.Substring(comboBoxTag.Text.Length - 1, 1) <> ">") Then
                pszTag = pszTag & ">"
            End If
            Dim dwReturned As Integer
            ' Inserts the tag after the first selected playlist entry, or appends it when nothing
            ' is selected.
            If (listFiles.SelectedIndices.Count <> 0) Then
                m_objPlayout.AddFileAfter(pszTag, listFiles.SelectedIndices(0), dwReturned)
            Else
                m_objPlayout.AddFile(pszTag, dwReturned)
            End If
            UpdateList()
        End If
    End Sub

    Private Delegate Sub m_objPlayout_OnEvent_Callback(ByVal _lEventCode As Integer, ByVal _lParam1 As Integer, ByVal _lParam2 As Integer, ByVal _lExtParam As Integer)

    Private Sub checkBoxDemoBA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxBADemo.CheckedChanged
        Try
            ' Written only once the form exists. Unlike the CG demo checkbox there is no Focused
            ' guard, so a change made from code also writes the setting.
            If (Not m_formBA Is Nothing) Then
                ' The demo flag is passed as the string "1" or "0", and the message tells the user
                ' a restart is needed.
                m_objPlayout.SetInternalProps("!DemoMode", IIf(checkBoxBADemo.Checked, "1", "0"))
                System.Windows.Forms.MessageBox.Show("You need restart sample for changes to have effects", "MediaLooks Playout Demo")
            End If

        Catch ex As Exception
        End Try
    End Sub
End Class

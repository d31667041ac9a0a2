' Event handlers that drive a character generator overlay, live source display options, capture
' filter property pages, and a timer that polls buffering and quality statistics into two labels.
' Each character generator handler picks a composition name, optionally builds an init string of
' element::property='value' pairs, and passes both to m_objMLCharGen.CompositionsDisplay with
' timing values from numericEnterTime and numericShowTime. For the toggled compositions the
' checkbox state reaches the generator only through the sign of the enter time, which is negated
' when the box is cleared. Failures are caught locally; a failed composition call disables the
' checkbox tied to it.
Imports MGCAPTURELib
Imports MGTIMESHIFTLib         ' for timeshift props
Imports MGLIVESOURCELib        ' for livesource
Imports MLGRABBERLib           ' frame grabber 
Imports MLCHARGENLib           ' character generator 
Imports MLCAPTUREASFLib
Imports AVICAPTURELib

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows or withdraws the "title" composition together with the current text of textBoxTitle.
    ''' buttonCGChangeTitle also calls this handler to resend the text.
    ''' </summary>
    Private Sub checkBoxCGTitle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxCGTitle.CheckedChanged
        Try
            Dim dblEnterTime As Double
            Dim dblExitTime As Double
            Dim sCompName As String = "title"
            Dim sCompExcl As String = ""
            Dim sInit As String = ""

            ' configure enter time
            dblEnterTime = CDbl(numericEnterTime.Value)
            ' A cleared box turns an enter time of 2 into -2. The last argument stays unsigned at
            ' 2, so the sign of the third argument is the only difference between the checked and
            ' cleared calls.
            If checkBoxCGTitle.Checked = False Then
                dblEnterTime = dblEnterTime * -1
            End If

            sInit = textBoxTitle.Text
            ' An empty text box sends an empty init string instead of title::text=''.
            If sInit <> "" Then
                sInit = "title::text='" + sInit + "'"
            End If

            ' Arguments are the composition name, the init string, the signed enter time, 0 in the
            ' fourth slot, and the unsigned enter time. The banner call uses numericShowTime in
            ' the fourth slot instead of 0.
            m_objMLCharGen.CompositionsDisplay(sCompName, sInit, dblEnterTime, 0, CDbl(numericEnterTime.Value))
        Catch ex As Exception
            ' Once any call fails, the checkbox is disabled, so the user cannot toggle it again.
            checkBoxCGTitle.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' The "stocks-n-weather" composition is shared with both browse buttons, which read this
    ''' checkbox to choose their sign. This handler sends no init string, so it only toggles the
    ''' composition.
    ''' </summary>
    Private Sub checkBoxCGStocks_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxCGStocks.CheckedChanged
        Try
            Dim dblEnterTime As Double
            Dim dblExitTime As Double
            Dim sCompName As String = "stocks-n-weather"
            Dim sCompExcl As String = ""

            ' configure enter time
            dblEnterTime = CDbl(numericEnterTime.Value)
            If checkBoxCGStocks.Checked = False Then
                dblEnterTime = dblEnterTime * -1
            End If

            ' start composition
            m_objMLCharGen.CompositionsDisplay(sCompName, "", dblEnterTime, 0, CDbl(numericEnterTime.Value))
        Catch ex As Exception
            checkBoxCGStocks.Enabled = False
        End Try

    End Sub

    ''' <summary>
    ''' Toggles the "news" composition in the same way, with no init string. buttonCGBrowseNews
    ''' supplies its content file.
    ''' </summary>
    Private Sub checkBoxCGNews_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxCGNews.CheckedChanged
        Try
            Dim dblEnterTime As Double
            Dim dblExitTime As Double
            Dim sCompName As String = "news"
            Dim sCompExcl As String = ""

            ' configure enter time
            dblEnterTime = CDbl(numericEnterTime.Value)
            If checkBoxCGNews.Checked = False Then
                dblEnterTime = dblEnterTime * -1
            End If

            ' start composition
            m_objMLCharGen.CompositionsDisplay(sCompName, "", dblEnterTime, 0, CDbl(numericEnterTime.Value))
        Catch ex As Exception
            checkBoxCGNews.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the checkbox handlers, the banner is never negated. It always passes a positive enter
    ''' time and numericShowTime as the fourth argument.
    ''' </summary>
    Private Sub buttonCGShowBanner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGShowBanner.Click
        Try
            Dim dblEnterTime As Double
            Dim dblExitTime As Double
            Dim sCompName As String = "banner"
            Dim sCompExcl As String = ""
            Dim sInit As String

            ' make string substitutions
            Dim sBannerContent As String = textBoxBannerContent.Text
            ' Line feeds become <br/> and carriage returns are then dropped, so a Windows line
            ' break "a" CR LF "b" ends up as "a<br/>b".
            sBannerContent = sBannerContent.Replace(ControlChars.Lf, "<br/>")
            sBannerContent = sBannerContent.Replace(ControlChars.Cr, "")
            ' Tabs are turned into <tab/> so they are sent as markup.
            sBannerContent = sBannerContent.Replace(ControlChars.Tab, "<tab/>")

            ' configure initialization string
            sInit = "banner-title::text='" + textBoxBannerTitle.Text + _
                    "' banner-content::text='" + sBannerContent + "'"

            ' Errors are swallowed here and no control is disabled, so a failed banner gives no
            ' feedback.
            m_objMLCharGen.CompositionsDisplay(sCompName, sInit, CDbl(numericEnterTime.Value), CDbl(numericShowTime.Value), CDbl(numericEnterTime.Value))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Resends the title composition using the current checkbox state. If the box is cleared, this
    ''' call also carries a negative enter time.
    ''' </summary>
    Private Sub buttonCGChangeTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGChangeTitle.Click
        checkBoxCGTitle_CheckedChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Loads a weather text file into the shared "stocks-n-weather" composition. The sign comes
    ''' from checkBoxCGStocks because that box controls the same composition.
    ''' </summary>
    Private Sub buttonCGBrowseWeather_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGBrowseWeather.Click
        Dim openFileDialog As OpenFileDialog = New OpenFileDialog

        openFileDialog.InitialDirectory = m_sDemoPath
        openFileDialog.Filter = "Text Files (*.txt)|*.txt"

        ' If the dialog is cancelled, nothing is sent to the generator.
        If openFileDialog.ShowDialog(Me) = DialogResult.OK Then
            Try

                Dim dblEnterTime As Double
                Dim sCompName As String = "stocks-n-weather"
                Dim sInit As String

                ' configure enter time
                dblEnterTime = CDbl(numericEnterTime.Value)
                If checkBoxCGStocks.Checked = False Then
                    dblEnterTime = dblEnterTime * -1
                End If

                ' configure initialization string
                sInit = "weather::content='" + openFileDialog.FileName + "'"

                ' start composition
                m_objMLCharGen.CompositionsDisplay(sCompName, sInit, dblEnterTime, 0, CDbl(numericEnterTime.Value))
            Catch ex As Exception
                checkBoxCGStocks.Enabled = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the weather browse, but the chosen path is put into the stocks::content
    ''' property.
    ''' </summary>
    Private Sub buttonCGBrowseStocks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGBrowseStocks.Click
        Dim openFileDialog As OpenFileDialog = New OpenFileDialog

        openFileDialog.InitialDirectory = m_sDemoPath
        openFileDialog.Filter = "Text Files (*.txt)|*.txt"

        If openFileDialog.ShowDialog(Me) = DialogResult.OK Then
            Try
                Dim dblEnterTime As Double
                Dim dblExitTime As Double
                Dim sCompName As String = "stocks-n-weather"
                Dim sCompExcl As String = ""

                ' configure enter time
                dblEnterTime = CDbl(numericEnterTime.Value)
                If checkBoxCGStocks.Checked = False Then
                    dblEnterTime = dblEnterTime * -1
                End If

                ' init strings
                Dim sInit As String
                sInit = "stocks::content='" + openFileDialog.FileName + "'"

                ' start composition
                m_objMLCharGen.CompositionsDisplay(sCompName, sInit, dblEnterTime, 0, CDbl(numericEnterTime.Value))

            Catch ex As Exception
                checkBoxCGStocks.Enabled = False
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Puts the chosen file path into news::content and uses checkBoxCGNews for the sign of the
    ''' enter time.
    ''' </summary>
    Private Sub buttonCGBrowseNews_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGBrowseNews.Click
        Dim openFileDialog As OpenFileDialog = New OpenFileDialog

        openFileDialog.InitialDirectory = m_sDemoPath
        openFileDialog.Filter = "Text Files (*.txt)|*.txt"

        If openFileDialog.ShowDialog(Me) = DialogResult.OK Then
            Try

                Dim dblEnterTime As Double
                Dim sCompName As String = "news"
                Dim sInit As String

                ' configure enter time
                dblEnterTime = CDbl(numericEnterTime.Value)
                If checkBoxCGNews.Checked = False Then
                    dblEnterTime = dblEnterTime * -1
                End If

                ' configure initialization string
                sInit = "news::content='" + openFileDialog.FileName + "'"

                ' start composition
                m_objMLCharGen.CompositionsDisplay(sCompName, sInit, dblEnterTime, 0, CDbl(numericEnterTime.Value))
            Catch ex As Exception
                checkBoxCGNews.Enabled = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The generator is handed to the configuration form before its lists are refreshed, because
    ''' both Update calls run after the assignment. Hide followed by Show(Me) lets the same form
    ''' instance be reopened with this form as its owner.
    ''' </summary>
    Private Sub buttonCGConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCGConfig.Click
        m_formCG.m_pMLCharGen = m_objMLCharGen
        m_formCG.Hide()
        m_formCG.Show(Me)
        m_formCG.UpdateList()
        m_formCG.UpdateCompositionsList()
    End Sub

    ''' <summary>
    ''' The checkbox state is mapped to 1 or 0. Errors are ignored, so the box can show a state that
    ''' the live source did not accept.
    ''' </summary>
    Private Sub checkKeepAspect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkKeepAspect.CheckedChanged
        Try
            m_objMGLiveSource.KeepAspect(0, IIf(checkKeepAspect.Checked, 1, 0))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Video is enabled or disabled with the same 1/0 mapping, and failures are silently ignored.
    ''' </summary>
    Private Sub checkBoxVideo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxVideo.CheckedChanged
        Try
            m_objMGLiveSource.EnableVideo(0, IIf(checkBoxVideo.Checked, 1, 0))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Buffering info is read first into pMux and pSource, and both labels then use pMux. If that
    ''' read fails, the structures keep the values they got from New, and the labels still show
    ''' those values.
    ''' </summary>
    Private Sub timerQuality_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerQuality.Tick
        Dim pMux As New MGLIVESOURCELib.MG_MLMUX_BUFFERS()
        Dim pSource As New MGLIVESOURCELib.MG_MLSOURCE_BUFFERS()
        Try

            m_objMGLiveSource.GetBufferingInfo(pMux, pSource)
        Catch ex As Exception
        End Try
        Try
            Dim objVidQ As New MGLIVESOURCELib.MG_VID_QUALITY()
            m_objMGLiveSource.GetVideoQuality(objVidQ)
            ' The "00.00" format pads and rounds the value, so 5.2 shows as "05.20" and 29.97
            ' shows as "29.97". Values wider than the pattern still print in full.
            labelVidQ.Text = "Video:  " & _
                "Rate: " & _
                (objVidQ.dblAvgFrameRate).ToString("00.00") & _
                "  Frames: " & _
                (objVidQ.dblFramesDrawn).ToString("00000") & _
                "  Jitter: " & _
                (objVidQ.dblJitter).ToString("00.00") & _
                "  AS Off: " & _
                (objVidQ.dblAvgSyncOffset).ToString("00.00") & _
                "  DS Off: " & _
                (objVidQ.dblDevSyncOffset).ToString("00.00") & _
                "  Dropped: " & _
                (objVidQ.dblFramesDroppedInRenderer).ToString("00") & _
                "  MLMux:" & _
                (pMux.nFramesBuffered).ToString("00") & "/" & (pMux.nFrameBuffers).ToString("00") & _
                "  Drop/Dup:" & _
                (pMux.nFramesDropped).ToString("00") & "/" & (pMux.nFramesDubbed).ToString("00")

        Catch ex As Exception
            ' A failure in the quality call or in formatting replaces the whole label, so no
            ' partial statistics are ever shown.
            labelVidQ.Text = "Video:  Quality not available"
        End Try

        Try
            Dim ppAudQ As New MGLIVESOURCELib.MG_AUD_QUALITY()
            m_objMGLiveSource.GetAudioQuality(ppAudQ)
            ' Buffer duration, break count, discontinuities, silence and mode are concatenated
            ' without a format. Fullness and the mux audio figures are padded, so a mux figure of
            ' 40 shows as "040".
            labelAudQ.Text = "Audio:  " & _
                "Buffer: " & _
                ppAudQ.nBufferDuration & " msec   " & _
                "Break Count: " & _
                ppAudQ.nBreakCount & "   " & _
                "Disc: " & _
                ppAudQ.nDiscontinuities & "   " & _
                "Silence: " & _
                ppAudQ.nSilenceDup & " msec   " & _
                "Mode: " & _
                ppAudQ.nMode & "   " & _
                "Fullness: " & _
                (ppAudQ.nBufferFullness).ToString("00") & "%   " & _
                "MLMux: " & _
                (pMux.nMsecAudioBuffered).ToString("000") & "/" & (pMux.nMsecAudioBuffer).ToString("000") & " msec"
        Catch ex As Exception
            labelAudQ.Text = "Audio:  Quality not available"
        End Try


    End Sub

    ''' <summary>
    ''' Opens the mux filter's property page, passing this form's window handle as the parent. Each
    ''' of the three property buttons ignores errors.
    ''' </summary>
    Private Sub buttonMuxProps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonMuxProps.Click
        Try
            m_objMGCapture.ShowPropertiesPage(MGCAPTURELib.eMGC_Type.MOBLIN_MUX_FILTER, Me.Handle.ToInt32, 0)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub buttonVProps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonVProps.Click
        Try
            m_objMGCapture.ShowPropertiesPage(MGCAPTURELib.eMGC_Type.MOBLIN_VIDEO_FILTER, Me.Handle.ToInt32, 0)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub buttonAProps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonAProps.Click
        Try
            m_objMGCapture.ShowPropertiesPage(MGCAPTURELib.eMGC_Type.MOBLIN_AUDIO_FILTER, Me.Handle.ToInt32, 0)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears the format list as well as disabling it. EnableMGCaptureControls does not refill the
    ''' list, so callers must repopulate it.
    ''' </summary>
    Private Sub DisableMGCaptureControls()
        comboBoxCapFormat.Enabled = False
        buttonMuxProps.Enabled = False
        buttonVProps.Enabled = False
        buttonAProps.Enabled = False

        comboBoxCapFormat.Items.Clear()
    End Sub

    Private Sub EnableMGCaptureControls()
        comboBoxCapFormat.Enabled = True
        buttonMuxProps.Enabled = True
        buttonVProps.Enabled = True
        buttonAProps.Enabled = True
    End Sub

    ''' <summary>
    ''' The codec is applied only while OptionMpeg is checked. Choosing a codec with that option off
    ''' has no effect here.
    ''' </summary>
    Private Sub comboVidCodecCap_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboVidCodecCap.SelectedIndexChanged
        If OptionMpeg.Checked Then
            m_objMGCapture.VideoCodecSet(comboVidCodecCap.SelectedItem.ToString())
        End If

    End Sub
End Class

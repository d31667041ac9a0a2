' Hosts a trim and adjust window for one file of a playout list. On load it creates a preview
' player for file m_nFile inside panelPreview and reads the file's in/out points, loop flag and
' video settings into the controls; after that, two timers keep the position slider, play button
' and audio meters current. In and out marks live as timecode text in textBoxIn and textBoxOut,
' and only Play In/Out and Apply parse them with String2RT and send them to the player. The other
' seeks first clear the player's range with SetInOut(0, -1, loop). IMediaSeeking positions are in
' 100-nanosecond units (DS_ONESEC per second), while IMGFileSource takes seconds as Double.
' m_pMGPlayout and m_nFile must be set before the form loads.
Imports System.Drawing
Imports System.Windows.Forms
Imports MGPLAYOUTLib

Public Partial Class FormTrimmer
    Inherits Form
    ''' <summary>
    ''' Index of the file within m_pMGPlayout that this window trims; Load passes it to
    ''' SetTargetFile, GetFileName and CreateFilePreview.
    ''' </summary>
    Public m_nFile As Integer
    ''' <summary>
    ''' Playout object supplied by the caller; Load dereferences it first, so it must be assigned
    ''' before the form is shown.
    ''' </summary>
    Public m_pMGPlayout As IMGPlayout
    ''' <summary>
    ''' Preview player created in Load, and queried through IMediaSeeking, IMGFileSource, IMGAudio,
    ''' IMGVideo and IMGPlayer by the handlers below.
    ''' </summary>
    Public m_pMGPlayer As IMGObject
    ''' <summary>
    ''' Frames per second read from the player in Load; the timecode helpers fall back to 25 while
    ''' this is 0.
    ''' </summary>
    Public m_dblRate As Double
    ' Set while controls are filled from the player, so their change events store nothing.
    Private m_bReading As Boolean
    ''' <summary>
    ''' Number of 100-nanosecond ticks in one second, the unit used by IMediaSeeking positions and
    ''' durations.
    ''' </summary>
    Private Shared DS_ONESEC As Long = 10000000
    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Helpers "
    ''' <summary>
    ''' Converts a check box state to the 0/1 integer flags that the player's Set calls take.
    ''' </summary>
    Private Function Bool2Int(_bValue As Boolean) As Integer
        If _bValue Then
            Return 1
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Double overloads of Max and Min; both return the first argument on a tie.
    ''' </summary>
    Private Function Max(_dblFirst As Double, _dblSecond As Double) As Double
        If _dblFirst >= _dblSecond Then
            Return _dblFirst
        End If
        Return _dblSecond
    End Function
    Private Function Min(_dblFirst As Double, _dblSecond As Double) As Double
        If _dblFirst <= _dblSecond Then
            Return _dblFirst
        End If
        Return _dblSecond
    End Function

    ''' <summary>
    ''' Integer overloads, used to clamp the slider value in trackPos_MouseDown.
    ''' </summary>
    Private Function Max(_dblFirst As Integer, _dblSecond As Integer) As Integer
        If _dblFirst >= _dblSecond Then
            Return _dblFirst
        End If
        Return _dblSecond
    End Function
    Private Function Min(_dblFirst As Integer, _dblSecond As Integer) As Integer
        If _dblFirst <= _dblSecond Then
            Return _dblFirst
        End If
        Return _dblSecond
    End Function

    ''' <summary>
    ''' Inline conditional, overloaded for Boolean, Long and Double so that results keep their type
    ''' without a conversion.
    ''' </summary>
    Private Function CheckCondition(_bCheck As Boolean, _bTrue As Boolean, _bFalse As Boolean) As Boolean
        If _bCheck Then
            Return _bTrue
        End If
        Return _bFalse
    End Function

    Private Function CheckCondition(_bCheck As Boolean, _bTrue As Long, _bFalse As Long) As Long
        If _bCheck Then
            Return _bTrue
        End If
        Return _bFalse
    End Function

    Private Function CheckCondition(_bCheck As Boolean, _bTrue As Double, _bFalse As Double) As Double
        If _bCheck Then
            Return _bTrue
        End If
        Return _bFalse
    End Function

    ''' <summary>
    ''' Formats a 100 ns position as HH:MM:SS:FF, with the frame number taken from the remaining
    ''' fraction of a second at m_dblRate. For example, 37,250,000 at 25 fps gives 3 whole seconds
    ''' plus 7,250,000*25/10,000,000 = 18.125, which truncates to 18, so the result is
    ''' "00:00:03:18". Negative input returns "-1".
    ''' </summary>
    Private Function RT2String(lValue As Long) As String
        If lValue < 0 Then
            Return "-1"
        End If
        Dim lTotSec As Long = lValue \ DS_ONESEC
        Dim lHours As Long = lTotSec \ 3600
        Dim lMinutes As Long = CLng((lTotSec Mod 3600) \ 60)
        Dim lSeconds As Long = lTotSec Mod 60

        Dim dblFrameRate As Double = m_dblRate
        If dblFrameRate = 0 Then
            dblFrameRate = 25
        End If
        ' Fix truncates, so a frame that is only partly reached is not counted.
        Dim lFrames As Long = Fix(((lValue Mod DS_ONESEC) * dblFrameRate) / DS_ONESEC)
        Return lHours.ToString("00") & ":" & lMinutes.ToString("00") & ":" & lSeconds.ToString("00") & ":" & lFrames.ToString("00")
    End Function

    ''' <summary>
    ''' Formats a time in seconds (as IMGFileSource returns it) as HH:MM:SS:FF. Unlike RT2String,
    ''' the frame count is rounded here rather than truncated.
    ''' </summary>
    Private Function DBL2String(dblValue As Double) As String
        If dblValue < 0 Then
            Return "-1"
        End If
        Dim _lValue As Long = Fix(dblValue)
        ' Length of one frame in seconds: 1/fps, or 0.04 (25 fps) when the rate is unknown.
        Dim dblFrameRate = CheckCondition(m_dblRate > 0, 1 / m_dblRate, 0.04)
        ' For example, 3.99 s at 25 fps gives 0.99/0.04 = 24.75, which rounds to 25 frames; the
        ' check below turns that into "00:00:04:00".
        Dim lFrames As Long = Fix(System.Math.Round((dblValue - _lValue) / dblFrameRate))
        ' A fraction that rounds up to a whole second carries into the seconds.
        If lFrames >= CheckCondition(m_dblRate > 0, m_dblRate, 25.0) Then
            _lValue += 1
            lFrames = 0
        End If
        Dim lTot As Long = _lValue
        Dim lHours As Long = lTot \ 3600
        Dim lMinutes As Long = CLng((lTot Mod 3600) \ 60)
        Dim lSeconds As Long = lTot Mod 60
        Return lHours.ToString("00") & ":" & lMinutes.ToString("00") & ":" & lSeconds.ToString("00") & ":" & lFrames.ToString("00")
    End Function

    ''' <summary>
    ''' Parses timecode text into 100 ns units by scanning right to left and collecting digits into
    ''' fields. Each ':' or unit letter (H, M, S, F) closes the field to its right, and index 0
    ''' closes the leftmost field. With plain colons the fields go frames, seconds, minutes, hours;
    ''' a letter names the unit of the digits to its left. Any other character is skipped.
    ''' </summary>
    Private Function String2RT(strValue As String) As Long
        Dim lTot As Long = 0
        Dim lSec As Long = 0
        Dim lValue As Integer = 0
        Dim iMul As Integer = 1
        Dim iType As Integer = 0
        ' Example "00:01:02:12": 12 goes to lSec as frames, then 2 s, 1 min and 0 h give lTot =
        ' 62, so the result is 62*10,000,000 + 12*10,000,000/25 = 624,800,000 at 25 fps.
        For i As Integer = strValue.Length - 1 To 0 Step -1
            ' Digits build the field value from the right, so iMul grows 1, 10, 100 and so on.
            If strValue(i) >= "0"C AndAlso strValue(i) <= "9"C Then
                lValue += Fix(AscW(strValue(i)) - 48) * iMul
                iMul *= 10
            End If
            ' The i = 0 test comes after the digit step, so the leftmost digit is added before its
            ' field is closed.
            If strValue(i) = ":"C OrElse strValue(i) = "H"C OrElse strValue(i) = "h"C OrElse strValue(i) = "M"C OrElse strValue(i) = "m"C _
                OrElse strValue(i) = "S"C OrElse strValue(i) = "s"C OrElse strValue(i) = "F"C OrElse strValue(i) = "f"C OrElse i = 0 Then
                ' iType says which unit the field just closed belongs to: 0 frames, 1 seconds, 2
                ' minutes, 3 hours. Values above 3 are dropped.
                If iType = 0 Then
                    lSec = lValue
                Else
                    If iType = 1 Then
                        lTot += lValue
                    Else
                        If iType = 2 Then
                            lTot += lValue * 60
                        Else
                            If iType = 3 Then
                                lTot += lValue * 3600
                            End If
                        End If
                    End If
                End If
                ' A letter sets the unit of the next field to the left. For example, "2m30s"
                ' closes an empty frame field at 's', adds 30 as seconds at 'm', and adds 2
                ' minutes at index 0, for 150 s in total.
                If strValue(i) = "H"C OrElse strValue(i) = "h"C Then
                    iType = 3
                Else
                    If strValue(i) = "M"C OrElse strValue(i) = "m"C Then
                        iType = 2
                    Else
                        If strValue(i) = "S"C OrElse strValue(i) = "s"C Then
                            iType = 1
                        Else
                            If strValue(i) = "F"C OrElse strValue(i) = "f"C Then
                                iType = 0
                            Else
                                ' A plain separator moves one unit up, so colon-only text reads as
                                ' FF, SS:FF, MM:SS:FF or HH:MM:SS:FF.
                                iType += 1
                            End If
                        End If
                    End If
                End If
                lValue = 0
                iMul = 1
            End If
        Next
        Dim dblFrameRate As Double = m_dblRate
        If dblFrameRate = 0 Then
            dblFrameRate = 25
        End If
        Dim lFrames As Long = Fix(((lValue Mod DS_ONESEC) * dblFrameRate) / DS_ONESEC)
        ' Frames are converted at dblFrameRate, so the same text yields different positions at
        ' different frame rates.
        Dim rtRes As Long = Fix((lTot * DS_ONESEC) + (lSec * DS_ONESEC / dblFrameRate))
        ' A leading '-' negates the result. The "--:--:--:--" placeholder has no digits, so it
        ' parses to 0. An empty string throws at strValue(0).
        If strValue(0) = "-"C Then
            rtRes *= -1
        End If
        Return rtRes
    End Function
#End Region
    ''' <summary>
    ''' Fills the combo boxes, shows the current and original video properties, then creates and
    ''' pauses the preview and loads its position, trim, loop and adjustment settings into the
    ''' controls. The two Try blocks fail separately: a failure in the first is silent, while a
    ''' failure in the second reports and closes the form.
    ''' </summary>
    Private Sub FormTrimmer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The combo items are enum values, so each one displays its member name.
            ' FindStringExact below matches that name against the player's current setting.
            comboBoxInterlace.Items.Clear()
            comboBoxInterlace.Items.Add(eMGInterlace.eMGInterlaceProgressive)
            comboBoxInterlace.Items.Add(eMGInterlace.eMGInterlaceTFF)
            comboBoxInterlace.Items.Add(eMGInterlace.eMGInterlaceBFF)
            comboBoxInterlace.Items.Add(eMGInterlace.eMGInterlaceIgnore)

            comboBoxAR.Items.Clear()
            comboBoxAR.Items.Add("<Auto>")
            comboBoxAR.Items.Add("Fullscreen 4:3 (1.33:1)")
            comboBoxAR.Items.Add("Widescreen 16:9 (1.78:1)")
            comboBoxAR.Items.Add("Widescreen 2.35:1")

            comboBoxMaintainAR.Items.Clear()
            comboBoxMaintainAR.Items.Add(eMGKeepAspect.eMGKeepAspectOff)
            comboBoxMaintainAR.Items.Add(eMGKeepAspect.eMGKeepAspectOnLetterbox)
            comboBoxMaintainAR.Items.Add(eMGKeepAspect.eMGKeepAspectOnPanScan)
            comboBoxMaintainAR.Items.Add(eMGKeepAspect.eMGKeepAspectOnZoom)

            m_pMGPlayout.SetTargetFile(m_nFile)
            Dim _mgvp As MG_VID_PROPS
            Dim _mgap As MG_AUD_PROPS
            Dim _mgip As MG_VID_PROPS
            m_pMGPlayout.GetInitialProps(_mgvp, _mgap, _mgip)
            Dim nIndex = comboBoxInterlace.FindStringExact(_mgip.eInterlace.ToString())
            If nIndex >= 0 Then
                comboBoxInterlace.SelectedIndex = nIndex
            End If
            labelInterlace.Text = "Original: " & _mgvp.eInterlace.ToString()
            ' Same aspect table as OverrideProps: 0:0 is automatic, followed by 4:3, 16:9 and
            ' 235:100. Any other ratio only shows custom text and leaves no item selected.
            If _mgip.nAspectX = 0 AndAlso _mgip.nAspectY = 0 Then
                comboBoxAR.SelectedIndex = 0
            Else
                If _mgip.nAspectX = 4 AndAlso _mgip.nAspectY = 3 Then
                    comboBoxAR.SelectedIndex = 1
                Else
                    If _mgip.nAspectX = 16 AndAlso _mgip.nAspectY = 9 Then
                        comboBoxAR.SelectedIndex = 2
                    Else
                        If _mgip.nAspectX = 235 AndAlso _mgip.nAspectY = 100 Then
                            comboBoxAR.SelectedIndex = 3
                        Else
                            comboBoxAR.Text = "Custom: " & _mgip.nAspectX & ":" & _mgip.nAspectY
                        End If
                    End If
                End If
            End If
            labelAR.Text = "Original: " & _mgvp.nAspectX & ":" & _mgvp.nAspectY

            nIndex = comboBoxMaintainAR.FindStringExact(_mgip.eKeepAspect.ToString())
            If nIndex >= 0 Then
                comboBoxMaintainAR.SelectedIndex = nIndex
            End If
        Catch _ex As Exception

        End Try
        Dim _strFile As String = ""
        Try
            m_pMGPlayout.GetFileName(m_nFile, _strFile)
            Me.Text = _strFile
            Dim objPlayer As Object
            ' The preview renders into panelPreview through its window handle.
            m_pMGPlayout.CreateFilePreview(m_nFile, panelPreview.Handle.ToInt32(), 0, objPlayer)
            m_pMGPlayer = CType(objPlayer, IMGObject)
            Dim _mgo As MGO_INFO
            m_pMGPlayer.GetInfo(_mgo)
            ' m_dblRate must be set before any timecode is formatted, because RT2String and
            ' DBL2String fall back to 25 fps while it is 0.
            m_dblRate = _mgo.dblFPS
            m_pMGPlayer.Pause()

            Dim ppos As IMediaSeeking = CType(m_pMGPlayer, IMediaSeeking)
            Dim ppos64 As Long = 0
            ppos.GetCurrentPosition(ppos64)
            textBoxPos.Text = RT2String(ppos64)

            Dim pFile As IMGFileSource = CType(m_pMGPlayer, IMGFileSource)
            Dim _dblIn As Double = 0
            Dim _dblOut As Double = 0
            Dim _dblDur As Double = 0
            Dim _nLoop As Integer = 0
            pFile.GetInOut(_dblIn, _dblOut, _dblDur, _nLoop)
            textBoxIn.Text = DBL2String(_dblIn)
            ' When the stored out point is not after the in point, the full duration is shown as
            ' the out mark instead.
            textBoxOut.Text = DBL2String(CheckCondition(_dblOut > _dblIn, _dblOut, _dblDur))
            checkBoxLoop.Checked = (0 <> _nLoop)

            ' Clears the player's range to the whole file so the preview can seek anywhere; the
            ' marks loaded above stay only as text until Play In/Out or Apply.
            pFile.SetInOut(0, -1, Bool2Int(checkBoxLoop.Checked))
            ' Reads the current adjustment settings into the controls (bStore False) rather than
            ' writing the control defaults to the player.
            UpdateBC(False)
            UpdateColors(False)
            UpdateCropAndBorders(False)
            ShowInOut()
            ' Timers start only after the player exists, since their handlers use it on every
            ' tick.
            timerPos.Enabled = True
            timerVU.Enabled = True
        Catch _ex As Exception
            MessageBox.Show("Error create MG Player Object for '" & _strFile & "' (Index:" & m_nFile & ") file:" & ControlChars.Lf & ControlChars.Lf & _ex.ToString(), "MediaLooks MG Playout Demo")
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Timers are stopped before the player so that no tick runs against a stopped preview.
    ''' </summary>
    Private Sub FormTrimmer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        timerVU.Enabled = False
        timerPos.Enabled = False
        Try
            m_pMGPlayer.Stop()
        Catch _ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Toggles by player state: from idle it clears the range and starts from the current position;
    ''' otherwise it pauses.
    ''' </summary>
    Private Sub buttonPlayPause_Click(sender As Object, e As EventArgs) Handles buttonPlayPause.Click
        Try
            Dim _mgo As MGO_INFO
            m_pMGPlayer.GetInfo(_mgo)
            If _mgo.eState = eMGState.eMGStateIdle Then
                Dim pFile As IMGFileSource = CType(m_pMGPlayer, IMGFileSource)
                pFile.SetInOut(0, -1, Bool2Int(checkBoxLoop.Checked))
                buttonPlayPause.Text = "Pause"
                m_pMGPlayer.Start(0)
            Else
                buttonPlayPause.Text = "Play"
                m_pMGPlayer.Pause()
            End If
        Catch _ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Maps the slider to a time across the larger of out point and duration. For example, value
    ''' 250 of Maximum 1000 over a 40 s duration gives 250*400,000,000/1000 = 100,000,000, which is
    ''' "00:00:04:00" at 25 fps.
    ''' </summary>
    Private Sub trackPos_Scroll(sender As Object, e As EventArgs) Handles trackPos.Scroll
        Try
            Dim pFile As IMGFileSource = CType(m_pMGPlayer, IMGFileSource)
            Dim dblIn As Double = 0
            Dim dblOut As Double = 0
            Dim dblDur As Double = 0
            Dim nLoop As Integer = 0
            pFile.GetInOut(dblIn, dblOut, dblDur, nLoop)
            Dim durRT As Long = CLng(Fix(Max(dblOut, dblDur) * DS_ONESEC))
            Dim posRT As Long = CLng((trackPos.Value * durRT) / trackPos.Maximum)
            textBoxPos.Text = RT2String(posRT)
            ' While the slider is being dragged, only the text follows; the seek happens when
            ' capture is released (see trackPos_MouseCaptureChanged) or on keyboard scrolling.
            If Not trackPos.Capture Then
                pFile.SetInOut(0, -1, Bool2Int(checkBoxLoop.Checked))
                Dim streamPos As Long = 0
                Dim ppos As IMediaSeeking = CType(m_pMGPlayer, IMediaSeeking)
                ' Flag 1 is absolute positioning for the current position; 0 leaves the stop
                ' position unchanged.
                ppos.SetPositions(posRT, 1, streamPos, 0)
            End If
        Catch _ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Jumps the slider straight to the clicked point, allowing a 12-pixel margin at each end of
    ''' the track. For example, width 424 and X 212 give (200*Maximum)/400, which is half way; the
    ''' value is then clamped to 0..Maximum.
    ''' </summary>
    Private Sub trackPos_MouseDown(sender As Object, e As MouseEventArgs) Handles trackPos.MouseDown
        Dim rc = trackPos.ClientRectangle
        Dim nValue As Integer = CInt(((e.X - 12) * trackPos.Maximum) / (rc.Width - 24))
        nValue = Max(nValue, 0)
        nValue = Min(nValue, trackPos.Maximum)
        trackPos.Value = nValue
    End Sub

    ''' <summary>
    ''' Releasing the mouse after a drag ends capture, so this handler performs the seek that
    ''' trackPos_Scroll held back during the drag.
    ''' </summary>
    Private Sub trackPos_MouseCaptureChanged(sender As Object, e As EventArgs) Handles trackPos.MouseCaptureChanged
        trackPos_Scroll(sender, e)
    End Sub


    Private Sub timerPos_Tick(sender As Object, e As EventArgs) Handles timerPos.Tick
        UpdatePos()
    End Sub
    ''' <summary>
    ''' Runs on each timerPos tick. It is skipped while the slider is dragged, and it leaves
    ''' textBoxPos alone while the user is typing in it or about to press Go, so user input is not
    ''' overwritten.
    ''' </summary>
    Private Sub UpdatePos()
        Try
            Dim ppos As IMediaSeeking = CType(m_pMGPlayer, IMediaSeeking)
            If Not trackPos.Capture Then
                Dim posRT As Long = 0
                ppos.GetCurrentPosition(posRT)
                Dim pFile As IMGFileSource = CType(m_pMGPlayer, IMGFileSource)
                Dim dblIn As Double = 0
                Dim dblOut As Double = 0
                Dim dblDur As Double = 0
                Dim nLoop As Integer = 0
                pFile.GetInOut(dblIn, dblOut, dblDur, nLoop)
                Dim durRT As Long = CLng(Fix(Max(dblOut, dblDur) * DS_ONESEC))

                ' A zero duration would divide by zero, so the slider is parked at 0 instead.
                If durRT > 0 Then
                    trackPos.Value = CInt(Fix((posRT * trackPos.Maximum) / durRT))
                Else
                    trackPos.Value = 0
                End If
                If Not textBoxPos.Focused AndAlso Not buttonGoPos.Focused Then
                    textBoxPos.Text = RT2String(posRT)
                End If
            End If
            Dim _mgo As MGO_INFO
            m_pMGPlayer.GetInfo(_mgo)
            If _mgo.eState = eMGState.eMGStateIdle Then
                buttonPlayPause.Text = "Play"
            Else
                buttonPlayPause.Text = "Pause"
            End If
        Catch _ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Pauses, clears the player's range so the in point can be reached, and seeks there.
    ''' buttonGoOut_Click below does the same for the out point.
    ''' </summary>
    Private Sub buttonGoIn_Click(sender As Object, e As EventArgs) Handles buttonGoIn.Click
        Try
            Dim ppos As IMediaSeeking = CType(m_pMGPlayer, IMediaSeeking)
            Dim posRT As Long = String2RT(textBoxIn.Text)
            m_pMGPlayer.Pause()
            Dim pFile As IMGFileSource = CType(m_pMGPlayer, IMGFileSource)
            pFile.SetInOut(0, -1, Bool2Int(checkBoxLoop.Checked))
            buttonPlayPause.Text = "Play"
            Dim _lStreamPos As Long = 0
            ppos.SetPositions(posRT, 1, _lStreamPos, 0)
        Catch _ex As Exception

        End Try

    End Sub

    Private Sub buttonGoOut_Click(sender As Object, e As EventArgs) Handles buttonGoOut.Click
        Try
            Dim ppos As IMediaSeeking = CType(m_pMGPlayer, IMediaSeeking)
            Dim posRT As Long = String2RT(textBoxOut.Text)
            m_pMGPlayer.Pause()
            Dim pFile As IMGFileSource = CType(m_pMGPlayer, IMGFileSource)
            pFile.SetInOut(0, -1, Bool2Int(checkBoxLoop.Checked))
            buttonPlayPause.Text = "Play"
            Dim _lStreamPos As Long = 0
            ppos.SetPositions(posRT, 1, _lStreamPos, 0)
        Catch _ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sends the marks to the player in seconds (Long / Long gives a Double in VB, so 624,800,000
    ''' becomes 62.48), then seeks to the in point and plays.
    ''' </summary>
    Private Sub buttonPlayInOut_Click(sender As Object, e As EventArgs) Handles buttonPlayInOut.Click
        Try
            Dim pFile As IMGFileSource = CType(m_pMGPlayer, IMGFileSource)
            pFile.SetInOut(String2RT(textBoxIn.Text) / DS_ONESEC, String2RT(textBoxOut.Text) / DS_ONESEC,
                Bool2Int(checkBoxLoop.Checked))
            Dim ppos As IMediaSeeking = CType(m_pMGPlayer, IMediaSeeking)
            Dim _lStreamPos As Long = 0
            ppos.SetPositions(String2RT(textBoxIn.Text), 1, _lStreamPos, 0)
            m_pMGPlayer.Start(0)
        Catch _ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Changes only the loop flag, keeping whatever in/out range the player currently holds.
    ''' </summary>
    Private Sub checkBoxLoop_CheckedChanged(sender As Object, e As EventArgs) Handles checkBoxLoop.CheckedChanged
        Try
            Dim pFile As IMGFileSource = CType(m_pMGPlayer, IMGFileSource)
            Dim dblIn As Double = 0
            Dim dblOut As Double = 0
            Dim dblDur As Double = 0
            Dim nLoop As Integer = 0
            pFile.GetInOut(dblIn, dblOut, dblDur, nLoop)
            pFile.SetInOut(dblIn, dblOut, Bool2Int(checkBoxLoop.Checked))
        Catch _ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Marks the current position as the in point. If the out point is no longer after it, Out is
    ''' reset to the placeholder; otherwise the duration is updated. ShowInOut then redraws the
    ''' range bar.
    ''' </summary>
    Private Sub buttonMarkIn_Click(sender As Object, e As EventArgs) Handles buttonMarkIn.Click
        Try
            Dim ppos As IMediaSeeking = CType(m_pMGPlayer, IMediaSeeking)
            Dim posRT As Long = 0
            ppos.GetCurrentPosition(posRT)
            textBoxIn.Text = RT2String(posRT)
            Dim outRT As Long = String2RT(textBoxOut.Text)
            If outRT <= posRT Then
                textBoxOut.Text = "--:--:--:--"
            Else
                textBoxDuration.Text = RT2String(outRT - posRT)
            End If
            ShowInOut()
        Catch _ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Marks the current position as the out point. If the in point is no longer before it, In is
    ''' reset to the placeholder.
    ''' </summary>
    Private Sub buttonMarkOut_Click(sender As Object, e As EventArgs) Handles buttonMarkOut.Click
        Try
            Dim ppos As IMediaSeeking = CType(m_pMGPlayer, IMediaSeeking)
            Dim posRT As Long = 0
            ppos.GetCurrentPosition(posRT)
            textBoxOut.Text = RT2String(posRT)
            Dim InRT As Long = String2RT(textBoxIn.Text)
            If InRT >= posRT Then
                textBoxIn.Text = "--:--:--:--"
            Else
                textBoxDuration.Text = RT2String(posRT - InRT)
            End If
            ShowInOut()
        Catch _ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Seeks to the typed position after pausing, without touching the player's range.
    ''' </summary>
    Private Sub buttonGoPos_Click(sender As Object, e As EventArgs) Handles buttonGoPos.Click
        Try
            Dim ppos As IMediaSeeking = CType(m_pMGPlayer, IMediaSeeking)
            Dim posRT As Long = String2RT(textBoxPos.Text)
            m_pMGPlayer.Pause()
            buttonPlayPause.Text = "Play"
            Dim _lStreamPos As Long = 0
            ppos.SetPositions(posRT, 1, _lStreamPos, 0)
        Catch _ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' On Enter, reformats the typed text into canonical form, so "2m30s" at 25 fps becomes
    ''' "00:02:30:00". It does not seek.
    ''' </summary>
    Private Sub textBoxPos_KeyDown(sender As Object, e As KeyEventArgs) Handles textBoxPos.KeyDown
        If e.KeyCode = Keys.[Return] Then
            Dim posRT As Long = String2RT(textBoxPos.Text)
            textBoxPos.Text = RT2String(posRT)
        End If
    End Sub

    ''' <summary>
    ''' On Enter, normalizes the in point and applies the same ordering rule as buttonMarkIn_Click.
    ''' </summary>
    Private Sub textBoxIn_KeyDown(sender As Object, e As KeyEventArgs) Handles textBoxIn.KeyDown
        If e.KeyCode = Keys.[Return] Then
            Dim InRT As Long = String2RT(textBoxIn.Text)
            Dim OutRT As Long = String2RT(textBoxOut.Text)
            textBoxIn.Text = RT2String(InRT)
            If OutRT <= InRT Then
                textBoxOut.Text = "--:--:--:--"
            Else
                textBoxDuration.Text = RT2String(OutRT - InRT)
            End If
            ShowInOut()
        End If
    End Sub

    ''' <summary>
    ''' On Enter, normalizes the out point; the in point is reset when it is not before the out
    ''' point.
    ''' </summary>
    Private Sub textBoxOut_KeyDown(sender As Object, e As KeyEventArgs) Handles textBoxOut.KeyDown
        If e.KeyCode = Keys.[Return] Then
            Dim InRT As Long = String2RT(textBoxIn.Text)
            Dim OutRT As Long = String2RT(textBoxOut.Text)
            textBoxOut.Text = RT2String(OutRT)
            If OutRT <= InRT Then
                textBoxIn.Text = "--:--:--:--"
            Else
                textBoxDuration.Text = RT2String(OutRT - InRT)
            End If
            ShowInOut()
        End If
    End Sub

    ''' <summary>
    ''' On Enter, sets Out to In plus the typed duration, unless In holds the placeholder.
    ''' </summary>
    Private Sub textBoxDuration_KeyDown(sender As Object, e As KeyEventArgs) Handles textBoxDuration.KeyDown
        If e.KeyCode = Keys.[Return] Then
            Dim DurRT As Long = String2RT(textBoxDuration.Text)
            textBoxDuration.Text = RT2String(DurRT)
            Dim InRT As Long = String2RT(textBoxIn.Text)
            If textBoxIn.Text <> "--:--:--:--" Then
                textBoxOut.Text = RT2String(InRT + DurRT)
            End If
            ShowInOut()
        End If
    End Sub

    ''' <summary>
    ''' Sizes labelMarks as a bar over the slider track that spans the in-to-out range, using the
    ''' same 12-pixel margins as trackPos_MouseDown. For example, a 424-pixel track, a 40 s duration
    ''' and marks at 10 s and 30 s give 1e-6 pixels per tick, a 200-pixel width and an offset of
    ''' 12+100.
    ''' </summary>
    Private Sub ShowInOut()
        Try
            Dim InRT As Long = String2RT(textBoxIn.Text)
            Dim OutRT As Long = String2RT(textBoxOut.Text)
            Dim ppos As IMediaSeeking = CType(m_pMGPlayer, IMediaSeeking)
            Dim durRT As Long = 0
            ppos.GetDuration(durRT)
            ' The out mark is clamped to the file duration so the bar never runs past the track.
            OutRT = CheckCondition(OutRT < durRT, OutRT, durRT)
            If durRT > 0 Then
                Dim _coef As Double = (trackPos.ClientRectangle.Width - 24) / CDbl(durRT)
                labelMarks.Width = Fix((OutRT - InRT) * _coef)
                labelMarks.Left = Fix(trackPos.Left + 12 + InRT * _coef)
            End If
        Catch _ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The slider value is passed as channel 0's gain; trackBarRight_Scroll does the same for
    ''' channel 1.
    ''' </summary>
    Private Sub trackBarLeft_Scroll(sender As Object, e As EventArgs) Handles trackBarLeft.Scroll
        Try
            Dim pFile As IMGAudio = CType(m_pMGPlayer, IMGAudio)
            pFile.SetAudioGain(0, trackBarLeft.Value, 0)
        Catch _ex As Exception

        End Try

    End Sub

    Private Sub trackBarRight_Scroll(sender As Object, e As EventArgs) Handles trackBarRight.Scroll
        Try
            Dim pFile As IMGAudio = CType(m_pMGPlayer, IMGAudio)
            pFile.SetAudioGain(1, trackBarRight.Value, 0)
        Catch _ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Converts each channel level into a meter width over a 60 dB range. Levels at or below -60 dB
    ''' show 0 pixels and 0 dB shows 200, so -15 dB gives (45*200)\60 = 150 pixels.
    ''' </summary>
    Private Sub timerVU_Tick(sender As Object, e As EventArgs) Handles timerVU.Tick
        Try
            Dim pFile As IMGAudio = CType(m_pMGPlayer, IMGAudio)
            Dim dblL As Double = 0
            Dim dblR As Double = 0
            pFile.GetAudioLevel(0, dblL)
            pFile.GetAudioLevel(1, dblR)
            dblL = CheckCondition(dblL > -60, dblL, -60)
            dblR = CheckCondition(dblR > -60, dblR, -60)
            labelLevelLeft.Width = Fix(CLng(((dblL + 60) * 200)) \ 60)
            labelLevelRight.Width = Fix(CLng(((dblR + 60) * 200)) \ 60)
        Catch _ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' With bStore, writes the slider values divided by 100 and the enable flag to the player;
    ''' otherwise reads them back and multiplies by 100. Setting slider Value does not raise Scroll,
    ''' and m_bReading stops checkBoxBC's change event from writing back during the read.
    ''' </summary>
    Private Sub UpdateBC(bStore As Boolean)
        Try
            Dim pFile As IMGVideo = CType(m_pMGPlayer, IMGVideo)
            If bStore Then
                Dim _bc As New MG_BRIGHT_CONT_PARAM()
                _bc.dblWhiteLevel = 1.0
                _bc.dblBlackLevel = 0
                _bc.dblColorGain = trackBarGain.Value / CDbl(100)
                _bc.dblBrightness = trackBarBright.Value / CDbl(100)
                _bc.dblContrast = trackBarContrast.Value / CDbl(100)
                pFile.SetBrightContParam(_bc, Bool2Int(checkBoxBC.Checked), 0)
            Else
                Dim _bc As MG_BRIGHT_CONT_PARAM
                Dim _bstore As Integer = 0
                m_bReading = True
                pFile.GetBrightContParam(_bc, _bstore)
                checkBoxBC.Checked = CheckCondition(_bstore <> 0, True, False)
                trackBarGain.Value = Fix(_bc.dblColorGain * 100)
                trackBarBright.Value = Fix(_bc.dblBrightness * 100)
                trackBarContrast.Value = Fix(_bc.dblContrast * 100)
            End If
        Catch _ex As Exception

        End Try
        ' Cleared outside the Try so that an out-of-range slider value, which throws and is
        ' caught, cannot leave m_bReading set.
        m_bReading = False
    End Sub

    ''' <summary>
    ''' Same store/read scheme as UpdateBC for the Y, U and V levels and gains, each scaled by 100.
    ''' </summary>
    Private Sub UpdateColors(bStore As Boolean)
        Try
            Dim pFile As IMGVideo = CType(m_pMGPlayer, IMGVideo)
            If bStore Then
                Dim _color As New MG_COLOR_PARAM()
                _color.dblYlevel = trackBarYLevel.Value / CDbl(100)
                _color.dblUlevel = trackBarULevel.Value / CDbl(100)
                _color.dblVlevel = trackBarVLevel.Value / CDbl(100)
                _color.dblYGain = trackBarYGain.Value / CDbl(100)
                _color.dblUVGain = trackBarUVGain.Value / CDbl(100)
                pFile.SetColorParam(_color, Bool2Int(checkBoxColor.Checked), 0)
            Else
                Dim _color As MG_COLOR_PARAM
                Dim _bstore As Integer = 0
                pFile.GetColorParam(_color, _bstore)
                checkBoxColor.Checked = CheckCondition(_bstore <> 0, True, False)
                trackBarYLevel.Value = Fix(_color.dblYlevel * 100)
                trackBarULevel.Value = Fix(_color.dblUlevel * 100)
                trackBarVLevel.Value = Fix(_color.dblVlevel * 100)
                trackBarYGain.Value = Fix(_color.dblYGain * 100)
                trackBarUVGain.Value = Fix(_color.dblUVGain * 100)
            End If
        Catch _ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' With bStore, writes the crop and border rectangles; an unchecked box sends an all-zero
    ''' rectangle, which is how each effect is turned off. The read path sets m_bReading so the
    ''' NumericUpDown and check box change events do not write back.
    ''' </summary>
    Private Sub UpdateCropAndBorders(bStore As Boolean)
        Try
            Dim pFile As IMGVideo = CType(m_pMGPlayer, IMGVideo)
            If bStore Then
                Dim _rcCrop = New tagRECT()
                If checkBoxCrop.Checked Then
                    _rcCrop.left = Fix(numericL.Value)
                    _rcCrop.top = Fix(numericT.Value)
                    _rcCrop.right = Fix(numericR.Value)
                    _rcCrop.bottom = Fix(numericB.Value)
                End If
                pFile.SetVideoCropping(_rcCrop, 0)

                Dim _rcBorders = New tagRECT()
                If checkBoxBorders.Checked Then
                    _rcBorders.left = Fix(numericBL.Value)
                    _rcBorders.top = Fix(numericBT.Value)
                    _rcBorders.right = Fix(numericBR.Value)
                    _rcBorders.bottom = Fix(numericBB.Value)
                End If
                pFile.SetBorders(_rcBorders, 0)
            Else
                Dim _rcBorders As tagRECT
                Dim _bstore As Integer = 0
                m_bReading = True
                pFile.GetBorders(_rcBorders, _bstore)
                numericBL.Value = _rcBorders.left
                numericBT.Value = _rcBorders.top
                numericBR.Value = _rcBorders.right
                numericBB.Value = _rcBorders.bottom
                ' The getter returns no on/off flag for borders, so the check box is inferred from
                ' any non-zero edge. Crop is handled the same way below.
                checkBoxBorders.Checked = CheckCondition(_rcBorders.left <> 0 OrElse _rcBorders.top <> 0 OrElse _rcBorders.right <> 0 OrElse _rcBorders.bottom <> 0, True, False)

                Dim _rcCrop As tagRECT
                _bstore = 0
                pFile.GetVideoCropping(_rcCrop, _bstore)
                numericL.Value = _rcCrop.left
                numericT.Value = _rcCrop.top
                numericR.Value = _rcCrop.right
                numericB.Value = _rcCrop.bottom
                checkBoxCrop.Checked = CheckCondition(_rcCrop.left <> 0 OrElse _rcCrop.top <> 0 OrElse _rcCrop.right <> 0 OrElse _rcCrop.bottom <> 0, True, False)
            End If
        Catch _ex As Exception

        End Try
        ' Cleared outside the Try, because NumericUpDown throws when given a value outside its
        ' range.
        m_bReading = False
    End Sub
    ''' <summary>
    ''' Writes neutral brightness and contrast settings (gain 1, brightness 0, contrast 0) and then
    ''' reads them back so the sliders match.
    ''' </summary>
    Private Sub buttonResetBC_Click(sender As Object, e As EventArgs) Handles buttonResetBC.Click
        Try
            Dim pFile As IMGVideo = CType(m_pMGPlayer, IMGVideo)
            Dim _bc As New MG_BRIGHT_CONT_PARAM()
            _bc.dblWhiteLevel = 1.0
            _bc.dblBlackLevel = 0
            _bc.dblColorGain = 1.0
            _bc.dblBrightness = 0
            _bc.dblContrast = 0
            pFile.SetBrightContParam(_bc, Bool2Int(checkBoxBC.Checked), 0)
            UpdateBC(False)
        Catch _ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes neutral color settings (levels 0, gains 1) and then reads them back into the sliders.
    ''' </summary>
    Private Sub buttonResetColors_Click(sender As Object, e As EventArgs)
        Try
            Dim pFile As IMGVideo = CType(m_pMGPlayer, IMGVideo)
            Dim _color As New MG_COLOR_PARAM()
            _color.dblYlevel = 0
            _color.dblUlevel = 0
            _color.dblVlevel = 0
            _color.dblYGain = 1.0
            _color.dblUVGain = 1.0
            pFile.SetColorParam(_color, Bool2Int(checkBoxColor.Checked), 0)
            UpdateColors(False)
        Catch _ex As Exception

        End Try
    End Sub

    Private Sub checkBoxBC_CheckedChanged(sender As Object, e As EventArgs) Handles checkBoxBC.CheckedChanged
        If Not m_bReading Then UpdateBC(True)
    End Sub

    Private Sub trackBarBC_Scroll(sender As Object, e As EventArgs) Handles trackBarGain.Scroll, trackBarBright.Scroll, trackBarContrast.Scroll
        UpdateBC(True)
    End Sub

    Private Sub checkBoxColor_CheckedChanged(sender As Object, e As EventArgs) Handles checkBoxColor.CheckedChanged
        UpdateColors(True)
    End Sub

    Private Sub trackBarColors_Scroll(sender As Object, e As EventArgs) Handles trackBarYLevel.Scroll, trackBarULevel.Scroll, trackBarVLevel.Scroll, trackBarYGain.Scroll, trackBarUVGain.Scroll
        UpdateColors(True)
    End Sub

    ''' <summary>
    ''' Stops the preview and stores the typed marks on the file in seconds, the same conversion
    ''' that Play In/Out uses.
    ''' </summary>
    Private Sub buttonApply_Click(sender As Object, e As EventArgs) Handles buttonApply.Click
        Try
            m_pMGPlayer.Stop()
            Dim pFile As IMGFileSource = CType(m_pMGPlayer, IMGFileSource)
            pFile.SetInOut(String2RT(textBoxIn.Text) / DS_ONESEC, String2RT(textBoxOut.Text) / DS_ONESEC,
                Bool2Int(checkBoxLoop.Checked))
        Catch _ex As Exception

        End Try
    End Sub

    Private Sub buttonCancel_Click(sender As Object, e As EventArgs) Handles buttonCancel.Click
        Try
            m_pMGPlayer.Stop()
        Catch _ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Applies the interlace, keep-aspect and aspect ratio choices as overrides of the file's
    ''' initial video properties. It then reinitializes the player, seeks back to the position saved
    ''' beforehand, and returns to paused or running to match the state read first.
    ''' </summary>
    Private Sub OverrideProps()
        Try
            Dim _mgo As MGO_INFO
            m_pMGPlayer.GetInfo(_mgo)

            Dim lStreamPos As Long = 0
            Dim ppos As IMediaSeeking = CType(m_pMGPlayer, IMediaSeeking)
            ppos.GetCurrentPosition(lStreamPos)
            Dim _mgvp As MG_VID_PROPS
            Dim _mgap As MG_AUD_PROPS
            Dim _mgip As MG_VID_PROPS
            m_pMGPlayer.GetInitialProps(_mgvp, _mgap, _mgip)
            _mgip.eInterlace = CType(comboBoxInterlace.SelectedItem, eMGInterlace)
            _mgip.eKeepAspect = CType(comboBoxMaintainAR.SelectedItem, eMGKeepAspect)
            ' With no item selected (custom ratio), none of these branches runs, so the aspect
            ' values read from GetInitialProps are kept.
            If comboBoxAR.SelectedIndex = 0 Then
                _mgip.nAspectX = 0
                _mgip.nAspectY = 0
            Else
                If comboBoxAR.SelectedIndex = 1 Then
                    _mgip.nAspectX = 4
                    _mgip.nAspectY = 3
                Else
                    If comboBoxAR.SelectedIndex = 2 Then
                        _mgip.nAspectX = 16
                        _mgip.nAspectY = 9
                    Else
                        If comboBoxAR.SelectedIndex = 3 Then
                            _mgip.nAspectX = 235
                            _mgip.nAspectY = 100
                        End If
                    End If
                End If
            End If
            m_pMGPlayer.OverrideInitialVideoProps(_mgip)
            Dim pPlayer As IMGPlayer = CType(m_pMGPlayer, IMGPlayer)
            pPlayer.Reinitialize()
            ppos.SetPositions(lStreamPos, 1, lStreamPos, 0)
            If _mgo.eState = eMGState.eMGStateIdle Then
                m_pMGPlayer.Pause()
            Else
                m_pMGPlayer.Start(1)
            End If
        Catch _ex As Exception

        End Try
    End Sub

    Private Sub comboBoxInterlace_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboBoxInterlace.SelectedIndexChanged
        OverrideProps()
    End Sub

    Private Sub comboBoxAR_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboBoxAR.SelectedIndexChanged
        OverrideProps()
    End Sub

    Private Sub comboBoxMaintainAR_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboBoxMaintainAR.SelectedIndexChanged
        OverrideProps()
    End Sub

    ''' <summary>
    ''' Each crop and border control rewrites both rectangles, unless the values are being loaded
    ''' from the player.
    ''' </summary>
    Private Sub checkBoxCrop_CheckedChanged(sender As Object, e As EventArgs) Handles checkBoxCrop.CheckedChanged
        If Not m_bReading Then UpdateCropAndBorders(True)
    End Sub

    Private Sub checkBoxBorders_CheckedChanged(sender As Object, e As EventArgs) Handles checkBoxBorders.CheckedChanged
        If Not m_bReading Then UpdateCropAndBorders(True)
    End Sub

    Private Sub numericBorderCrop_ValueChanged(sender As Object, e As EventArgs) Handles numericBR.ValueChanged, numericBT.ValueChanged, numericBL.ValueChanged, numericBB.ValueChanged, numericR.ValueChanged, numericT.ValueChanged, numericL.ValueChanged, numericB.ValueChanged
        If Not m_bReading Then UpdateCropAndBorders(True)
    End Sub
End Class

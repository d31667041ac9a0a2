' Partial piece of the main form that builds the form and supplies timecode helpers and the setup
' of its format pickers. RT2String and DBL2String turn a time, given in DS_ONESEC ticks or in
' seconds, into an HH:MM:SS:FF string. String2RT parses such a string back into ticks. All three
' use the frame rate in m_vidProps.dblRate, falling back to 25 frames per second when the rate is
' unusable. FillResolution fills the resolution and audio-channel combo boxes with fixed entries
' and picks a default in each. The control fields at the end are declared WithEvents so that
' handlers can bind to them with Handles clauses.
Imports System.Runtime.InteropServices
Imports System.String
Imports System.IO
Imports System.Threading

Imports MGPLAYOUTLib
Imports MGCORELib
Imports MGDECKLINKLib

Partial Public Class FormMain


    Inherits System.Windows.Forms.Form

    Public Sub New()
        components = Nothing
        ' The object is created before InitializeComponent, so the field is already non-null while
        ' the designer code builds the controls and raises their first events.
        m_csSeeking = New Object()
        InitializeComponent()
    End Sub

#Region "My helper functions"
    ''' <summary>
    ''' Maps True to 1 and False to 0 for APIs that take flags as integers.
    ''' </summary>
    Private Function Bool2Int(ByVal _bValue As Boolean) As Integer
        If _bValue = True Then
            Return 1
        Else
            Return 0
        End If
    End Function 'Bool2Int

    'converts REFERENCE_TIME to DBL String
    Private Function RT2String(ByVal lValue As Long) As String
        'return Invalid
        If lValue < 0 Then
            Return "-1"
        End If

        'local variables
        Dim lFrames As Long
        Dim lHH As Long
        Dim lMM As Long
        Dim lSS As Long

        'build values
        '1 sec = 10000Tick/ms * 1000ms = 10000000ticks
        lSS = lValue \ DS_ONESEC
        ' Whole seconds come from integer division by DS_ONESEC, then split into hours, minutes
        ' and seconds, while the leftover ticks become frames.
        lHH = lSS \ 3600
        lMM = (lSS Mod 3600) \ 60
        lSS = lSS Mod 60
        ' The sub-second ticks scaled by the frame rate give the frame number, truncated by Fix.
        ' At 25 fps, a time of 3725.5 seconds gives 01:02:05:12, since 0.5 s times 25 is 12.5,
        ' which truncates to 12. A rate of zero falls back to 25.
        lFrames = Fix((lValue Mod DS_ONESEC) * IIf(Me.m_vidProps.dblRate <> 0, Me.m_vidProps.dblRate, 25) / DS_ONESEC)

        'return the string
        Return lHH.ToString("00") & ":" & lMM.ToString("00") & ":" _
        & lSS.ToString("00") & ":" & lFrames.ToString("00")

    End Function

    'converts Double to String
    Private Function DBL2String(ByVal dblValue As Double) As String
        'return Invalid
        If dblValue < 0 Then
            Return "-1"
        End If

        'local variables
        Dim lFrames As Long
        Dim lHH As Long
        Dim lMM As Long
        Dim lSS As Long
        Dim dblFrame As Double
        Dim lTotal As Long

        lTotal = CLng(Fix(dblValue))
        ' The frame duration in seconds is 1/rate, or 0.04 s (25 fps) when the rate is zero or
        ' negative.
        dblFrame = IIf(Me.m_vidProps.dblRate > 0, 1 / Me.m_vidProps.dblRate, 0.04)

        ' Unlike RT2String, the fraction is rounded to the nearest frame instead of truncated.
        lFrames = CLng(Fix(System.Math.Round((dblValue - lTotal) / dblFrame)))
        ' A fraction that rounds up to a whole second carries into the seconds.
        If lFrames >= System.Math.Round(1 / dblFrame) Then
            ' At 25 fps, 59.99 s gives a fraction of about 24.75 frames, which rounds to 25. That
            ' reaches round(1/0.04) = 25, so the result becomes 00:01:00:00 instead of showing
            ' frame 25.
            lFrames = 0
            lTotal += 1
        End If
        lHH = lTotal \ 3600
        lMM = (lTotal Mod 3600) \ 60
        lSS = lTotal Mod 60

        'return the string
        Return lHH.ToString("00") & ":" & lMM.ToString("00") & ":" _
        & lSS.ToString("00") & ":" & lFrames.ToString("00")

    End Function

    'Converts to REFERENCE_TIME
    Private Function String2RT(ByVal strValue As String) As Long
        'local variables
        Dim lTemp As Integer
        ' Parsing runs right to left. Digits collect in lTemp, scaled by lBase, until a separator
        ' or the first character closes the field. A run of ten or more digits overflows these
        ' Integer accumulators and throws.
        Dim lFrames As Long
        Dim lSummary As Long
        Dim lMult As Integer
        Dim lBase As Integer
        Dim i As Integer

        'inins
        lSummary = 0
        lFrames = 0
        lTemp = 0
        lBase = 1
        ' lMult is the unit of the field being read: 0 frames, 1 seconds, 2 minutes, 3 hours.
        ' Because plain ':' separators start at frames, the rightmost field of "HH:MM:SS:FF" is
        ' the frame count.
        lMult = 0

        'loop back this string
        For i = strValue.Length - 1 To 0 Step -1
            ' Any other character, such as '.' or '-', is ignored and does not split fields, so
            ' digits on both sides of it join into one number.
            If strValue(i) >= "0"c AndAlso strValue(i) <= "9"c Then
                lTemp += Fix(AscW(strValue(i)) - AscW("0"c)) * lBase
                lBase *= 10
            End If

            ' Reaching index 0 closes the last field. If that character is a digit, it has already
            ' been added above.
            If strValue(i) = ":"c _
                    OrElse strValue(i) = "H"c _
                    OrElse strValue(i) = "h"c _
                    OrElse strValue(i) = "M"c _
                    OrElse strValue(i) = "m"c _
                    OrElse strValue(i) = "S"c _
                    OrElse strValue(i) = "s"c _
                    OrElse strValue(i) = "F"c _
                    OrElse strValue(i) = "f"c _
                    OrElse i = 0 Then
                If lMult = 0 Then
                    ' Frames are assigned, not added, so only the last frames field read (the
                    ' leftmost one) counts.
                    lFrames = lTemp
                ElseIf lMult = 1 Then
                    lSummary += lTemp
                ElseIf lMult = 2 Then
                    lSummary += lTemp * 60
                ElseIf lMult = 3 Then
                    ' Fields beyond hours (lMult above 3) are dropped.
                    lSummary += lTemp * 3600
                End If

                ' A unit letter tags the digits to its left, because those are read next. In
                ' "10h30m", the 'm' sets minutes for 30 and the 'h' sets hours for 10, giving
                ' 37800 seconds.
                If strValue(i) = "H"c OrElse strValue(i) = "h"c Then
                    lMult = 3
                ElseIf strValue(i) = "M"c OrElse strValue(i) = "m"c Then
                    lMult = 2
                ElseIf strValue(i) = "S"c OrElse strValue(i) = "s"c Then
                    lMult = 1
                ElseIf strValue(i) = "F"c OrElse strValue(i) = "f"c Then
                    lMult = 0
                Else
                    ' A ':' moves to the next larger unit.
                    lMult += 1
                End If
                lTemp = 0
                lBase = 1
            End If
        Next 'loop

        'return result
        String2RT = Fix(lSummary * DS_ONESEC + lFrames * DS_ONESEC / IIf(Me.m_vidProps.dblRate <> 0, Me.m_vidProps.dblRate, 25))

        ' Only a leading minus sets the sign. An empty string gives 0.
        If strValue <> "" AndAlso strValue(0) = "-"c Then
            ' At 25 fps, "-00:01:02:12" parses to 62 s plus 12/25 s, then becomes negative.
            String2RT *= -1
        End If

    End Function


    ''' <summary>
    ''' Fills comboRes with CResInfo entries: width, height, aspect ratio X:Y, frame rate, interlace
    ''' mode and label. It then fills comboBoxAud with 1 to 8 channels.
    ''' </summary>
    Private Sub FillResolution()

        'clean
        comboRes.Items.Clear()

        ' An all-zero entry labelled as taking the format from the first file; consumers must
        ' treat zero size and rate as "not fixed".
        comboRes.Items.Add(New CResInfo(0, 0, 0, 0, 0, 0, "Auto (as in first file)"))

        ' Computer-display sizes are progressive at 25 fps with aspect 0:0, unlike the broadcast
        ' formats below, which give an explicit 4:3 or 16:9.
        comboRes.Items.Add(New CResInfo(320, 240, 0, 0, 25, eMGInterlace.mgIntNONE, "320x240 QVGA"))
        comboRes.Items.Add(New CResInfo(640, 480, 0, 0, 25, eMGInterlace.mgIntNONE, "640x480 VGA"))
        comboRes.Items.Add(New CResInfo(800, 600, 0, 0, 25, eMGInterlace.mgIntNONE, "800x600 SVGA"))
        comboRes.Items.Add(New CResInfo(1024, 768, 0, 0, 25, eMGInterlace.mgIntNONE, "1024x768 XGA"))

        'SD PAL
        comboRes.Items.Add(New CResInfo(720, 576, 4, 3, 25, eMGInterlace.mgIntEVEN, "720x576 PAL 4:3"))
        comboRes.Items.Add(New CResInfo(720, 576, 16, 9, 25, eMGInterlace.mgIntEVEN, "720x576 PAL 16:9"))

        'SD NTS
        comboRes.Items.Add(New CResInfo(720, 480, 4, 3, 29.97, eMGInterlace.mgIntODD, "720x480 NTSC (Digital) 4:3"))
        comboRes.Items.Add(New CResInfo(720, 480, 16, 9, 29.97, eMGInterlace.mgIntODD, "720x480 NTSC (Digital) 16:9"))
        comboRes.Items.Add(New CResInfo(720, 486, 4, 3, 29.97, eMGInterlace.mgIntODD, "720x486 NTSC (Analog) 4:3"))
        comboRes.Items.Add(New CResInfo(720, 486, 16, 9, 29.97, eMGInterlace.mgIntODD, "720x486 NTSC (Analog) 16:9"))

        'HDV
        comboRes.Items.Add(New CResInfo(1280, 720, 16, 9, 23.976, eMGInterlace.mgIntNONE, "1280x720 HD720 23.98p"))
        comboRes.Items.Add(New CResInfo(1280, 720, 16, 9, 24, eMGInterlace.mgIntNONE, "1280x720 HD720 24p"))
        comboRes.Items.Add(New CResInfo(1280, 720, 16, 9, 25, eMGInterlace.mgIntNONE, "1280x720 HD720 25p"))
        comboRes.Items.Add(New CResInfo(1280, 720, 16, 9, 29.97, eMGInterlace.mgIntNONE, "1280x720 HD720 29.97p"))
        comboRes.Items.Add(New CResInfo(1280, 720, 16, 9, 30, eMGInterlace.mgIntNONE, "1280x720 HD720 30p"))
        comboRes.Items.Add(New CResInfo(1280, 720, 16, 9, 50, eMGInterlace.mgIntNONE, "1280x720 HD720 50p"))
        comboRes.Items.Add(New CResInfo(1280, 720, 16, 9, 59.94, eMGInterlace.mgIntNONE, "1280x720 HD720 59.94p"))
        comboRes.Items.Add(New CResInfo(1280, 720, 16, 9, 60, eMGInterlace.mgIntNONE, "1280x720 HD720 60p"))
        ' HDV is stored as 1440 pixels wide with a 16:9 aspect and even-field interlace.
        comboRes.Items.Add(New CResInfo(1440, 1080, 16, 9, 25, eMGInterlace.mgIntEVEN, "1440x1080 HD1080 (HDV)"))

        'HD
        comboRes.Items.Add(New CResInfo(1920, 1080, 16, 9, 23.976, eMGInterlace.mgIntNONE, "1920x1080 HD1080 23.98p"))
        comboRes.Items.Add(New CResInfo(1920, 1080, 16, 9, 24, eMGInterlace.mgIntNONE, "1920x1080 HD1080 24p"))
        ' Interlaced HD entries hold the frame rate (25, 29.97, 30), while the label gives the
        ' field rate (50i, 59.94i, 60i).
        comboRes.Items.Add(New CResInfo(1920, 1080, 16, 9, 25, eMGInterlace.mgIntEVEN, "1920x1080 HD1080 50i"))
        comboRes.Items.Add(New CResInfo(1920, 1080, 16, 9, 29.97, eMGInterlace.mgIntEVEN, "1920x1080 HD1080 59.94i"))
        comboRes.Items.Add(New CResInfo(1920, 1080, 16, 9, 30, eMGInterlace.mgIntEVEN, "1920x1080 HD1080 60i"))

        ' These progressive 1080 entries carry aspect 0:0, unlike the 1080 entries above, which
        ' say 16:9.
        comboRes.Items.Add(New CResInfo(1920, 1080, 0, 0, 25, eMGInterlace.mgIntNONE, "1920x1080 HD1080 25p"))
        comboRes.Items.Add(New CResInfo(1920, 1080, 0, 0, 50, eMGInterlace.mgIntNONE, "1920x1080 HD1080 50p"))
        comboRes.Items.Add(New CResInfo(1920, 1080, 0, 0, 59.94, eMGInterlace.mgIntNONE, "1920x1080 HD1080 59.94p"))
        comboRes.Items.Add(New CResInfo(1920, 1080, 0, 0, 60, eMGInterlace.mgIntNONE, "1920x1080 HD1080 60p"))


        'news the default
        comboRes.SelectedIndex = 5


        'fill Audio
        comboBoxAud.Items.Clear()

        ' Item index equals channel count minus one, so index 0 is 1 channel.
        comboBoxAud.Items.Add("1 ch")
        comboBoxAud.Items.Add("2 ch")
        comboBoxAud.Items.Add("3 ch")
        comboBoxAud.Items.Add("4 ch")
        comboBoxAud.Items.Add("5 ch")
        comboBoxAud.Items.Add("6 ch")
        comboBoxAud.Items.Add("7 ch")
        comboBoxAud.Items.Add("8 ch")
        ' Two channels is the default.
        comboBoxAud.SelectedIndex = 1
    End Sub

#End Region

#Region "PlayoutEngine Controls"

    ''' <summary>
    ''' Controls declared here rather than with the designer fields. As WithEvents fields, they can
    ''' be wired to handlers through Handles clauses in the partial class.
    ''' </summary>
    Private WithEvents checkBoxDoubleBuffering As System.Windows.Forms.CheckBox
    Private WithEvents buttonCaptureFrame As System.Windows.Forms.Button
    Private WithEvents comboBoxAud As System.Windows.Forms.ComboBox
    Private WithEvents switchToFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents trimmerColorsDialogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents removeFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents refereshListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents checkBoxRTMP As System.Windows.Forms.CheckBox
    Private WithEvents timerStreaming As System.Windows.Forms.Timer
    Private WithEvents buttonCGConfig As System.Windows.Forms.Button
    Private WithEvents buttonCGShowPP As System.Windows.Forms.Button
    Private WithEvents checkBoxCGDemo As System.Windows.Forms.CheckBox
    Private WithEvents buttonCGLoad As System.Windows.Forms.Button
    Private WithEvents buttonCGShowBanner As System.Windows.Forms.Button
    Private WithEvents buttonCGBrowseNews As System.Windows.Forms.Button
    Private WithEvents checkBoxCGNews As System.Windows.Forms.CheckBox
    Private WithEvents buttonCGBrowseStocks As System.Windows.Forms.Button
    Private WithEvents buttonCGBrowseWeather As System.Windows.Forms.Button
    Private WithEvents checkBoxCGStocks As System.Windows.Forms.CheckBox
    Private WithEvents buttonCGChangeTitle As System.Windows.Forms.Button
    Private WithEvents checkBoxCGTitle As System.Windows.Forms.CheckBox
    Private WithEvents checkBoxCGLogo As System.Windows.Forms.CheckBox
    Private WithEvents timerList As System.Windows.Forms.Timer
    Private WithEvents button1 As System.Windows.Forms.Button
    Private WithEvents buttonAddTag As System.Windows.Forms.Button
    Private WithEvents checkBoxBADemo As System.Windows.Forms.CheckBox
#End Region


End Class

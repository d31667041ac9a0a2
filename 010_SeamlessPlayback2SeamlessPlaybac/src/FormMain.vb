' Declares the state of the main playback window, a partial Windows Forms class. It holds COM
' interop objects for playout, preview, several capture sinks, a grabber and a character
' generator, along with references to the trimmer, BA and CG forms and the designer-created
' controls. Every field here starts at its type's default (Nothing, False or 0) until other code
' assigns it. The Dispose override releases the designer component container before the base Form
' cleans up. A gdi32 import exposes DeleteObject for freeing GDI handles.
Imports System.Runtime.InteropServices

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form
    ' controls of player
    Private m_vidProps As MGPLAYOUTLib.MG_VID_PROPS
    Private m_objPlayout As MGPLAYOUTLib.CoMGPlayoutClass 'MGPlayout
    Private m_objPreview As MGCORELib.CoMGPreviewClass 'MGPreview
    ''' <summary>
    ''' Capture objects, one field per output class. Each is Nothing until assigned, so calling a
    ''' member on one before it is created throws NullReferenceException.
    ''' </summary>
    Private m_objDVCapture As DVCAPTURELib.CoDVTapeCaptureClass
    Private m_objDLCapture As MGDECKLINKLib.CoDeckLinkSinkClass
    Private m_objASFCapture As MLCAPTUREASFLib.CoMLCaptureASFClass
    Private m_objAVICapture As AVICAPTURELib.CoAVICaptureClass
    Private m_objFMECapture As RTMPCAPTURELib.CoRTMPCaptureClass
    ''' <summary>
    ''' Defaults to False until set.
    ''' </summary>
    Private m_bFileConvert As Boolean

    ' delcare and initialize a CRITICAL_SECTION for seek sync.
    Private m_csSeeking As Object
    ''' <summary>
    ''' Ten million ticks of 100 nanoseconds make one second, so seconds multiplied by this give a
    ''' seek position; for example, 2.5 s gives 25,000,000. It is a Long because 300 s gives
    ''' 3,000,000,000, which is above the Integer maximum of 2,147,483,647.
    ''' </summary>
    Public Const DS_ONESEC As Long = 10000000 'common value for seek abilities

    ' trimmer form
    Private m_formTrimmer As FormTrimmer
    'BA form
    Private m_formBA As FormBA
    ''' <summary>
    ''' Typed as the abstract TextWriter, so any writer can be stored here. A writer over a file
    ''' buffers its text until it is flushed or closed.
    ''' </summary>
    Private m_fileLevel As IO.TextWriter

    ''' <summary>
    ''' Grabber and character generator COM objects, which are also Nothing until created.
    ''' </summary>
    Private m_objMLGrabber As MLGRABBERLib.CoMLGrabberClass
    Private m_objMLCharGen As MLCHARGENLib.CoMLCharGenClass
    Private m_formCG As FormCG
    Private m_sDemoPath As String

    ''' <summary>
    ''' Two threads, each paired with its own Integer field below it.
    ''' </summary>
    Private m_theThread1 As System.Threading.Thread
    Private m_nTest1 As Integer
    Private m_theThread2 As System.Threading.Thread
    Private m_nTest2 As Integer

    ''' <summary>
    ''' GDI handles, such as one returned by Bitmap.GetHbitmap, are not reclaimed by the garbage
    ''' collector and must be released through this call, which returns False on failure. The empty
    ''' body follows the VB DllImport convention, where the body is never executed.
    ''' </summary>
    <DllImport("gdi32.dll")> _
    Public Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean

    End Function

    ''' <summary>
    ''' Dim at class level declares private fields. The array is Nothing until assigned, and the
    ''' index starts at 0.
    ''' </summary>
    Dim m_arrFiles() As String
    Dim m_nCurFile As Integer

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, the call comes from the finalizer, and other managed objects
        ' must not be touched. components is Nothing when the designer created no components that
        ' need it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs in both cases so the base Form can release its window handle and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these controls are declared without WithEvents, their events cannot use Handles
    ''' clauses and must be wired with AddHandler.
    ''' </summary>
    Private imageIcons As System.Windows.Forms.ImageList
    Private columnPath As System.Windows.Forms.ColumnHeader
    Private labelFile As System.Windows.Forms.Label
    Private columnFile As System.Windows.Forms.ColumnHeader
    Private pictureLogo As System.Windows.Forms.PictureBox
    Private comboOutput As System.Windows.Forms.ComboBox
    Private fontDialogText As System.Windows.Forms.FontDialog
    Private colorDialogText As System.Windows.Forms.ColorDialog
    Private openFileImage As System.Windows.Forms.OpenFileDialog
    Private colorDialogKey As System.Windows.Forms.ColorDialog
    Private label11 As System.Windows.Forms.Label
    Private columnIn As System.Windows.Forms.ColumnHeader
    Private columnOut As System.Windows.Forms.ColumnHeader
    Private imageList1 As System.Windows.Forms.ImageList
    Private columnDuration As System.Windows.Forms.ColumnHeader
    Private label16 As System.Windows.Forms.Label
    Private label17 As System.Windows.Forms.Label
    Private checkInOut As System.Windows.Forms.CheckBox
    Private panelAudio As System.Windows.Forms.Panel
    Private labelAudioVolume As System.Windows.Forms.Label
    Private columnProps As System.Windows.Forms.ColumnHeader
    Private columnStart As System.Windows.Forms.ColumnHeader
    Private panelList As System.Windows.Forms.Panel
    Private panelControls As System.Windows.Forms.Panel
    Private saveFileDialog As System.Windows.Forms.SaveFileDialog
    Private openFileDialog As System.Windows.Forms.OpenFileDialog
    Private textBoxOut As System.Windows.Forms.TextBox
    Private textBoxIn As System.Windows.Forms.TextBox
    Private labelTest As System.Windows.Forms.Label
    Private toolTipTest As System.Windows.Forms.ToolTip
    Private toolTip2 As System.Windows.Forms.ToolTip
    Private labelTest2 As System.Windows.Forms.Label
    Private pictureBoxPreview As System.Windows.Forms.PictureBox
    Private imageListPreview As System.Windows.Forms.ImageList
    Private label13 As System.Windows.Forms.Label
    Private numericBitrate As System.Windows.Forms.NumericUpDown
    Private label15 As System.Windows.Forms.Label
    Private label18 As System.Windows.Forms.Label
    Private numericPort As System.Windows.Forms.NumericUpDown
    Private labelFileConvert As System.Windows.Forms.Label
    Private saveFileConvert As System.Windows.Forms.SaveFileDialog
    Private label19 As System.Windows.Forms.Label
    Private comboBoxMGSink As System.Windows.Forms.ComboBox
    Private label21 As System.Windows.Forms.Label
    Private label20 As System.Windows.Forms.Label
    Private checkBoxSepAV As System.Windows.Forms.CheckBox
    Private panel1 As System.Windows.Forms.Panel
    Private labelLevelRight As System.Windows.Forms.Label
    Private label22 As System.Windows.Forms.Label
    Private labelLevelLeft As System.Windows.Forms.Label
    Private label23 As System.Windows.Forms.Label
    Private label32 As System.Windows.Forms.Label
    Private labelVidQ As System.Windows.Forms.Label
    Private labelAudQ As System.Windows.Forms.Label
    Private comboKeyInputBF As System.Windows.Forms.ComboBox
    Private contextMenuFile As System.Windows.Forms.ContextMenuStrip
    Private panelStreaming As System.Windows.Forms.Panel
    Private textBoxRTMPLink As System.Windows.Forms.TextBox
    Private panelOutput As System.Windows.Forms.Panel
    Private panel3 As System.Windows.Forms.Panel
    Private label14 As System.Windows.Forms.Label
    Private panelTemplate As System.Windows.Forms.Panel
    Private labelWarn As System.Windows.Forms.Label
    Private label10 As System.Windows.Forms.Label
    Private numericEnterTime As System.Windows.Forms.NumericUpDown
    Private label9 As System.Windows.Forms.Label
    Private label8 As System.Windows.Forms.Label
    Private numericShowTime As System.Windows.Forms.NumericUpDown
    Private label7 As System.Windows.Forms.Label
    Private textBoxBannerContent As System.Windows.Forms.TextBox
    Private label6 As System.Windows.Forms.Label
    Private textBoxBannerTitle As System.Windows.Forms.TextBox
    Private label5 As System.Windows.Forms.Label
    Private label4 As System.Windows.Forms.Label
    Private textBoxTitle As System.Windows.Forms.TextBox
    Private panel2 As System.Windows.Forms.Panel
    Private label1 As System.Windows.Forms.Label
    Private label3 As System.Windows.Forms.Label
    Private comboBoxCGDemoFile As System.Windows.Forms.ComboBox
    Private label2 As System.Windows.Forms.Label
    Private columnState As System.Windows.Forms.ColumnHeader
    Private comboBoxTag As System.Windows.Forms.ComboBox
    Private labelInfo As System.Windows.Forms.Label
End Class

' Declares the state of a Windows Forms window: its controls, a Win32 GDI import, and references
' to COM interop objects, companion forms and a path string. Controls marked WithEvents are the
' only ones whose events the class can bind with Handles clauses; the rest are read, set, or
' hooked with AddHandler. Option Strict Off permits late binding and implicit narrowing
' conversions, so type errors in calls on these objects surface at run time instead of compile
' time.
Option Strict Off
Option Explicit On 
Partial Public Class Form1
	Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "


#End Region

#Region " Variable declaration "
	#Region " private "
	''' <summary>
	''' Because this field is WithEvents, assigning a different ComboBox to it detaches the
	''' Handles-bound handlers from the old control and attaches them to the new one; setting it to
	''' Nothing detaches them.
	''' </summary>
	Private WithEvents comboInput As System.Windows.Forms.ComboBox
	Private label3 As System.Windows.Forms.Label
	Private WithEvents comboFormatVid As System.Windows.Forms.ComboBox
	Private groupBoxDevice As System.Windows.Forms.GroupBox
	Private label1 As System.Windows.Forms.Label
	Private WithEvents comboVidDevice As System.Windows.Forms.ComboBox
	Private label5 As System.Windows.Forms.Label
	Private WithEvents comboAudDevice As System.Windows.Forms.ComboBox
	Private label4 As System.Windows.Forms.Label
	Private label2 As System.Windows.Forms.Label
	Private panelPreview As System.Windows.Forms.Panel
	Private WithEvents buttonClose As System.Windows.Forms.Button
	Private WithEvents buttonInit As System.Windows.Forms.Button
	Private groupBoxNetwork As System.Windows.Forms.GroupBox
	Private label6 As System.Windows.Forms.Label
	Private label8 As System.Windows.Forms.Label
	''' <summary>
	''' Declared without WithEvents, so no Handles clause can name this control; its Value is read
	''' or set, or events are attached with AddHandler.
	''' </summary>
	Private numericBitrate As System.Windows.Forms.NumericUpDown
	Private label7 As System.Windows.Forms.Label
	Private comboVidCodec As System.Windows.Forms.ComboBox
	Private label9 As System.Windows.Forms.Label
	Private WithEvents comboAudCodec As System.Windows.Forms.ComboBox
	Private comboAudFormat As System.Windows.Forms.ComboBox
	Private checkBoxHTTP As System.Windows.Forms.CheckBox
	Private label11 As System.Windows.Forms.Label
	Private textServerURL As System.Windows.Forms.TextBox
	Private WithEvents buttonStart As System.Windows.Forms.Button
	Private WithEvents buttonStop As System.Windows.Forms.Button
	Private labelRec As System.Windows.Forms.Label
	Private checkBoxMMS As System.Windows.Forms.CheckBox
	Private numericPort As System.Windows.Forms.NumericUpDown
	Private WithEvents buttonCG As System.Windows.Forms.Button
	Private colorDialogKey As System.Windows.Forms.ColorDialog
	Private openFileImage As System.Windows.Forms.OpenFileDialog
	Private fontDialogText As System.Windows.Forms.FontDialog
	Private colorDialogText As System.Windows.Forms.ColorDialog
	Private label10 As System.Windows.Forms.Label
	Private label13 As System.Windows.Forms.Label
	Private comboFormatAud As System.Windows.Forms.ComboBox
	Private WithEvents buttonBitmap As System.Windows.Forms.Button
	Private WithEvents checkKeepAspect As System.Windows.Forms.CheckBox
	Private WithEvents checkBoxAudio As System.Windows.Forms.CheckBox
	Private label12 As System.Windows.Forms.Label
	Private panelAudio As System.Windows.Forms.Panel
	Private WithEvents trackBarRight As System.Windows.Forms.TrackBar
	Private label14 As System.Windows.Forms.Label
	Private WithEvents trackBarLeft As System.Windows.Forms.TrackBar
	''' <summary>
	''' A Windows Forms Timer raises Tick on the UI thread, so its handler may update labels and
	''' panels directly without Invoke, but a slow handler blocks the window while it runs.
	''' </summary>
	Private WithEvents timerVU As System.Windows.Forms.Timer
	Private labelLevelRight As System.Windows.Forms.Label
	Private labelLevelLeft As System.Windows.Forms.Label
	Private WithEvents checkBoxVideo As System.Windows.Forms.CheckBox
	Private saveFileWMV As System.Windows.Forms.SaveFileDialog
	Private WithEvents checkRegisterVSources As System.Windows.Forms.CheckBox
	Private comboAudDevice2 As System.Windows.Forms.ComboBox
	Private comboAudDevice3 As System.Windows.Forms.ComboBox
	Private checkBoxMutual As System.Windows.Forms.CheckBox
	Private WithEvents checkBoxProfile As System.Windows.Forms.CheckBox
	Private openFilePRX As System.Windows.Forms.OpenFileDialog
	Private WithEvents buttonSwitch As System.Windows.Forms.Button
	Private WithEvents buttonSave As System.Windows.Forms.Button
	Private saveFileLive As System.Windows.Forms.SaveFileDialog
	Private WithEvents buttonLoad As System.Windows.Forms.Button
	Private openFileLive As System.Windows.Forms.OpenFileDialog
	Private labelAudQ As System.Windows.Forms.Label
	Private labelVidQ As System.Windows.Forms.Label
	''' <summary>
	''' Like timerVU, this timer ticks on the UI thread; with two timers enabled, their handlers run
	''' one after the other and never overlap.
	''' </summary>
	Private WithEvents timerQuality As System.Windows.Forms.Timer
	Private panel3 As System.Windows.Forms.Panel
	Private label15 As System.Windows.Forms.Label
	Private WithEvents buttonCGConfig As System.Windows.Forms.Button
	Private WithEvents buttonCGShowPP As System.Windows.Forms.Button
	Private WithEvents checkBoxCGDemo As System.Windows.Forms.CheckBox
	Private panelTemplate As System.Windows.Forms.Panel
	Private labelWarn As System.Windows.Forms.Label
	Private WithEvents buttonCGLoad As System.Windows.Forms.Button
	Private label16 As System.Windows.Forms.Label
	Private numericEnterTime As System.Windows.Forms.NumericUpDown
	Private label17 As System.Windows.Forms.Label
	Private label18 As System.Windows.Forms.Label
	Private numericShowTime As System.Windows.Forms.NumericUpDown
	Private label19 As System.Windows.Forms.Label
	Private WithEvents buttonCGShowBanner As System.Windows.Forms.Button
	Private textBoxBannerContent As System.Windows.Forms.TextBox
	Private label20 As System.Windows.Forms.Label
	Private textBoxBannerTitle As System.Windows.Forms.TextBox
	Private label21 As System.Windows.Forms.Label
	Private label22 As System.Windows.Forms.Label
	Private WithEvents buttonCGBrowseNews As System.Windows.Forms.Button
	Private WithEvents checkBoxCGNews As System.Windows.Forms.CheckBox
	Private WithEvents buttonCGBrowseStocks As System.Windows.Forms.Button
	Private WithEvents buttonCGBrowseWeather As System.Windows.Forms.Button
	Private WithEvents checkBoxCGStocks As System.Windows.Forms.CheckBox
	Private WithEvents buttonCGChangeTitle As System.Windows.Forms.Button
	Private textBoxTitle As System.Windows.Forms.TextBox
	Private WithEvents checkBoxCGTitle As System.Windows.Forms.CheckBox
	Private WithEvents checkBoxCGLogo As System.Windows.Forms.CheckBox
	Private panel2 As System.Windows.Forms.Panel
	Private label23 As System.Windows.Forms.Label
	Private label24 As System.Windows.Forms.Label
	Private comboBoxCGDemoFile As System.Windows.Forms.ComboBox
	Private label25 As System.Windows.Forms.Label
	Private labelVidGrabber As System.Windows.Forms.Label
	Private labelAudGrabber As System.Windows.Forms.Label
	Private groupBoxCapture As System.Windows.Forms.GroupBox
	''' <summary>
	''' Selecting a different radio button raises CheckedChanged twice, once for the button being
	''' cleared and once for the one being set, so a handler for these four must test Checked before
	''' acting.
	''' </summary>
	Private WithEvents OptionMpeg As System.Windows.Forms.RadioButton
	Private WithEvents OptionAVI As System.Windows.Forms.RadioButton
	Private WithEvents OptionASF As System.Windows.Forms.RadioButton
	Private WithEvents OptionDV As System.Windows.Forms.RadioButton
	Private WithEvents comboVidCodecCap As System.Windows.Forms.ComboBox
	Private WithEvents comboAudCodecCap As System.Windows.Forms.ComboBox
	Private comboAudFormatCap As System.Windows.Forms.ComboBox
	Private label26 As System.Windows.Forms.Label
	Private numericRateCap As System.Windows.Forms.NumericUpDown
	Private label27 As System.Windows.Forms.Label
	Private label28 As System.Windows.Forms.Label
	Private label29 As System.Windows.Forms.Label
	Private WithEvents buttonSwitchCap As System.Windows.Forms.Button
	Private WithEvents buttonStopCap As System.Windows.Forms.Button
	Private WithEvents buttonStartCap As System.Windows.Forms.Button
	Private labelCapturing As System.Windows.Forms.Label
	Private WithEvents buttonMuxProps As System.Windows.Forms.Button
	Private WithEvents buttonAProps As System.Windows.Forms.Button
	Private WithEvents buttonVProps As System.Windows.Forms.Button
	Private label30 As System.Windows.Forms.Label
	''' <summary>
	''' WithEvents, so its SelectedIndexChanged also fires when the selection is changed from code,
	''' not only by the user.
	''' </summary>
	Private WithEvents comboBoxCapFormat As System.Windows.Forms.ComboBox

	#End Region
#End Region
    ' required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Win32 GDI call that frees a GDI handle such as an HBITMAP from Bitmap.GetHbitmap; it returns
    ''' False when the handle is not a valid GDI object. Public Declare makes it callable from other
    ''' classes as Form1.DeleteObject.
    ''' </summary>
    Public Declare Function DeleteObject Lib "gdi32.dll" (ByVal hObject As IntPtr) As Boolean

    ''' <summary>
    ''' Typed as the COM interop class, not an interface, so members are called directly; the field
    ''' is Nothing until assigned, and any call before that throws NullReferenceException.
    ''' </summary>
    Private m_objMGLiveSource As MGLIVESOURCELib.CoMGLiveSourceClass
    ''' <summary>
    ''' Shares its type with m_objASFCapture, so two independent objects of the same class can be
    ''' held at once, each configured separately.
    ''' </summary>
    Private m_objWMVSink As MLCAPTUREASFLib.CoMLCaptureASFClass
    Private m_objASFCapture As MLCAPTUREASFLib.CoMLCaptureASFClass
    ''' <summary>
    ''' Like the other capture references, this one starts as Nothing, and each holds its own
    ''' object, distinct from the others.
    ''' </summary>
    Private m_objAVICapture As AVICAPTURELib.CoAVICaptureClass
    Private m_objDVCapture As DVCAPTURELib.CoDVFileCaptureClass
    Private m_objTSECapture As MGTIMESHIFTLib.CoTSESinkClass
    Private m_objMGCapture As MGCAPTURELib.CoMGCaptureClass
    ''' <summary>
    ''' Shares its type with m_objAudGrabber; two references of one class let a video and an audio
    ''' instance coexist.
    ''' </summary>
    Private m_objVidGrabber As MLGRABBERLib.CoMLGrabberClass
    Private m_objAudGrabber As MLGRABBERLib.CoMLGrabberClass
    ''' <summary>
    ''' Reference to another form of the program; until assigned it is Nothing, and after that form
    ''' is closed and disposed the field still points to the disposed object.
    ''' </summary>
    Private m_formFormat As FormFormat
    ''' <summary>
    ''' Interop reference of the same kind as the others above, Nothing until it is created and
    ''' assigned.
    ''' </summary>
    Private m_objMLCharGen As MLCHARGENLib.CoMLCharGenClass
    ''' <summary>
    ''' Holds a second companion form; reusing one instance keeps its field values between showings,
    ''' while creating a new one starts from defaults.
    ''' </summary>
    Private m_formCG As FormCG
    ''' <summary>
    ''' String field that starts as Nothing, not an empty string, so a test with Is Nothing and a
    ''' test with String.IsNullOrEmpty can give different results before it is set.
    ''' </summary>
    Private m_sDemoPath As String

#Region " Property setups and settings variables "
#End Region

End Class

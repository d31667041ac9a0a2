Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates the SDK objects, joins the grabbers and the character generator to the live source,
    ''' and fills the device lists. Without a live source nothing else can work, so Load ends there.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            m_objMGLiveSource = New MGLIVESOURCELib.CoMGLiveSourceClass
            m_objMGLiveSource.SetOutputWindow(0, panelPreview.Handle.ToInt32, 0)
        Catch ex As Exception
            MessageBox.Show("Error create MGLiveSource object:" & vbLf & ex.ToString, "MGLiveSource Broadcasting Demo")
            Return
        End Try

        Try
            m_objWMVSink = New MLCAPTUREASFLib.CoMLCaptureASFClass
            m_objASFCapture = New MLCAPTUREASFLib.CoMLCaptureASFClass
            m_objAVICapture = New AVICAPTURELib.CoAVICaptureClass
            m_objDVCapture = New DVCAPTURELib.CoDVFileCaptureClass
            m_objMGCapture = New MGCAPTURELib.CoMGCaptureClass
        Catch ex As Exception
            MessageBox.Show("Error create capture objects:" & vbLf & ex.ToString, "MGLiveSource Broadcasting Demo")
        End Try

        Try
            m_objVidGrabber = New MLGRABBERLib.CoMLGrabberClass
            AddHandler m_objVidGrabber.OnSampleData, AddressOf m_objVidGrabber_OnSampleData
            m_objMGLiveSource.AddFilter(MGLIVESOURCELib.eMGFilterType.eMGFT_Video, m_objVidGrabber, "Video Grabber")
            m_objAudGrabber = New MLGRABBERLib.CoMLGrabberClass
            AddHandler m_objAudGrabber.OnSampleData, AddressOf m_objAudGrabber_OnSampleData
            m_objMGLiveSource.AddFilter(MGLIVESOURCELib.eMGFilterType.eMGFT_Audio, m_objAudGrabber, "Audio Grabber")
        Catch ex As Exception
        End Try

        m_formFormat = New FormFormat

        Try
            m_objMLCharGen = New MLCHARGENLib.CoMLCharGenClass
            m_objMGLiveSource.AddFilter(MGLIVESOURCELib.eMGFilterType.eMGFilterType_CharGen, m_objMLCharGen, "Character Generator")
            m_formCG = New FormCG()
            m_formCG.m_pMLCharGen = m_objMLCharGen
            ' A DemoPath folder that does not exist makes UpdateDemoMode throw, and buttonCG stays
            ' disabled.
            UpdateDemoMode()
            buttonCG.Enabled = True
            UpdateCheckState()
        Catch ex As Exception
        End Try

        FillDevices()
    End Sub

End Class

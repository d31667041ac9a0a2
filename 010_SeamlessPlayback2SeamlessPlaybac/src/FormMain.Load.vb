Imports MGPLAYOUTLib
Imports MGDECKLINKLib

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates the playout (its video on the preview panel) and the objects around it, joins the
    ''' handlers that no Handles clause joins, and fills the lists.
    ''' </summary>
    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Handlers that the designer leaves unjoined
        AddHandler textBoxIn.KeyDown, AddressOf textBoxIn_KeyDown
        AddHandler textBoxOut.KeyDown, AddressOf textBoxOut_KeyDown
        AddHandler comboOutput.SelectedIndexChanged, AddressOf comboOutput_SelectedIndexChanged
        AddHandler Me.DragDrop, AddressOf FormMain_DragDrop
        AddHandler Me.DragEnter, AddressOf FormMain_DragEnter

        'Playout
        Try
            ' Any failure here returns from Load, so every later step, including the forms, lists
            ' and timers, runs only when a playout object exists.
            m_objPlayout = New MGPLAYOUTLib.CoMGPlayoutClass()
            ' These handlers are joined before Init and Start, so any event raised by those calls
            ' reaches the form.
            AddHandler m_objPlayout.OnEvent, AddressOf m_objPlayout_OnEvent
            AddHandler m_objPlayout.OnPlaylistTag, AddressOf m_objPlayout_OnPlaylistTag
            AddHandler m_objPlayout.OnCreateObject, AddressOf m_objPlayout_OnCreateObject
            AddHandler m_objPlayout.OnDestroyObject, AddressOf m_objPlayout_OnDestroyObject
            m_objPlayout.Init(New Object(), "Playout C#")
            m_objPlayout.SetOutputWindow(0, panelPreview.Handle.ToInt32(), panelPreview.Handle.ToInt32())
            m_objPlayout.SetBackground("bars")
            m_objPlayout.Start(0)
        Catch ex As Exception
            MessageBox.Show(Me, "Error initialize MG Playout module:" + ChrW(10) + ex.ToString(), "MG Playout Demo")
            Return
        End Try

        'Preview
        Try
            ' A failed preview is ignored and m_objPreview stays Nothing.
            m_objPreview = New MGCORELib.CoMGPreviewClass()
            m_objPreview.SetOutputWindow(0, panelPreview.Handle.ToInt32(), panelPreview.Handle.ToInt32())
        Catch ex As Exception
        End Try

        'Trimmer and BA forms
        m_formTrimmer = New FormTrimmer()
        ' The trimmer and BA forms work on the same playout object as this form.
        m_formTrimmer.m_pMGPlayout = m_objPlayout
        m_formBA = New FormBA(m_objPlayout, listFiles)

        'Character generator
        Try
            ' buttonCG is enabled only when both the creation and PluginsAdd succeed. FormCG below
            ' is created either way, possibly holding Nothing.
            m_objMLCharGen = New MLCHARGENLib.CoMLCharGenClass()
            m_objPlayout.PluginsAdd(m_objMLCharGen, 0)
            buttonCG.Enabled = True
        Catch ex As Exception
        End Try
        m_formCG = New FormCG()
        m_formCG.m_pMLCharGen = m_objMLCharGen

        'Grabber
        Try
            ' A grabber failure is ignored. When it succeeds, OnSampleData writes levels only
            ' while m_fileLevel is set.
            m_objMLGrabber = New MLGRABBERLib.CoMLGrabberClass()
            AddHandler m_objMLGrabber.OnSampleData, AddressOf m_objMLGrabber_OnSampleData
            m_objPlayout.PluginsAdd(m_objMLGrabber, 0)
        Catch ex As Exception
        End Try

        comboBoxKeyType.Items.Add("No Key")
        comboBoxKeyType.Items.Add("Internal")
        comboBoxKeyType.Items.Add("External")
        ' This raises comboBoxKeyType_SelectedIndexChanged and so UpdateOutput. SetOutputRes
        ' returns early while comboRes has no selection yet. Index 0 means no key in SetOutputRes
        ' and in the key input handler.
        comboBoxKeyType.SelectedIndex = 0

        comboBoxPreviewType.Items.Add("Internal")
        comboBoxPreviewType.Items.Add("MG Preview")
        comboBoxPreviewType.Items.Add("MG Preview (Master)")
        comboBoxPreviewType.SelectedIndex = 0

        For Each eInput As eMGDeckLinkVidInput In System.Enum.GetValues(GetType(eMGDeckLinkVidInput))
            comboKeyInputDL.Items.Add(eInput)
        Next
        If comboKeyInputDL.Items.Count > 0 Then
            ' The key input handler runs here but does nothing, since the key type is still index
            ' 0.
            comboKeyInputDL.SelectedIndex = 0
        End If

        labelPosAll.Tag = 0
        labelPosCur.Tag = 0
        trackCurrent.Tag = 0

        FillResolution()
        ' The background was set to "bars" above. FindStringExact ignores case, so it matches
        ' "Bars" at index 2.
        FillBack_and_MGSink()
        UpdatePreview()
        UpdateAudio()
        UpdateDemoMode()
        UpdateCompositions()
        UpdateCheckState()
        ' Setting a checkbox to its current value raises no CheckedChanged, so the handlers are
        ' called directly to push the designer defaults to the playout.
        checkLoop_CheckedChanged(checkLoop, EventArgs.Empty)
        checkBoxDoubleBuffering_CheckedChanged(checkBoxDoubleBuffering, EventArgs.Empty)

        timerVU.Enabled = True
        timerStat.Enabled = True
    End Sub

End Class

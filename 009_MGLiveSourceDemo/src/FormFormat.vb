' Dialog that loads the width, height, rate and FCC of the public m_vidProps field into its
' controls and writes the edited values back into that field when OK is clicked, so m_vidProps
' must be set before the form loads.
Imports MGLIVESOURCELib
Public Class FormFormat
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    Public m_vidProps As MG_VID_PROPS
    Private Sub FormFormat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting Value outside a control's Minimum to Maximum range throws, so incoming props
        ' must fit those ranges.
        Me.numericWidth.Value = New Decimal(m_vidProps.nWidth)
        Me.numericHeigh.Value = New Decimal(m_vidProps.nHeight)
        Me.numericRate.Value = New Decimal(m_vidProps.dblRate)

        ' Add FCC's to drop down list
        Me.comboFCC.Items.Clear()
        ' The current FCC goes first so index 0 preselects it, and it may reappear among the fixed
        ' entries.
        Me.comboFCC.Items.Add(m_vidProps.fccType)
        Me.comboFCC.Items.Add(eMGFCC.MGFCC_NONE)
        Me.comboFCC.Items.Add(eMGFCC.MGFCC_UYVY)
        Me.comboFCC.Items.Add(eMGFCC.MGFCC_YUY2)
        Me.comboFCC.Items.Add(eMGFCC.MGFCC_RGB24)
        Me.comboFCC.Items.Add(eMGFCC.MGFCC_RGB32)
        Me.comboFCC.Items.Add(eMGFCC.MGFCC_YVYU)
        Me.comboFCC.Items.Add(eMGFCC.MGFCC_YV12)
        Me.comboFCC.Items.Add(eMGFCC.MGFCC_I420)
        Me.comboFCC.Items.Add(eMGFCC.MGFCC_HDYC)

        ' Select the initial FCC
        Me.comboFCC.SelectedIndex = 0
    End Sub

    Private Sub buttonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOk.Click
        ' Fix drops the fraction before conversion, so 640.7 becomes 640.
        Me.m_vidProps.nWidth = CInt(Fix(Me.numericWidth.Value))
        Me.m_vidProps.nHeight = CInt(Fix(Me.numericHeigh.Value))
        Me.m_vidProps.dblRate = CDbl(Me.numericRate.Value)
        ' SelectedItem holds the boxed eMGFCC added on load, so the cast recovers the enum value.
        Me.m_vidProps.fccType = CType(Me.comboFCC.SelectedItem, eMGFCC)
    End Sub
End Class

Partial Class FormMain
    Inherits System.Windows.Forms.Form

    Private WithEvents labelPosAll As System.Windows.Forms.Label
    Private WithEvents timerPos As System.Windows.Forms.Timer
    Private WithEvents trackAll As System.Windows.Forms.TrackBar
    Private WithEvents labelPosCur As System.Windows.Forms.Label
    Private WithEvents trackCurrent As System.Windows.Forms.TrackBar
    Private WithEvents btResetAll As System.Windows.Forms.Button
    Private WithEvents listFiles As System.Windows.Forms.ListView
    Private WithEvents btStop As System.Windows.Forms.Button
    Private WithEvents btPause As System.Windows.Forms.Button
    Private WithEvents btPlay As System.Windows.Forms.Button
    Private WithEvents btAdd As System.Windows.Forms.Button
    Private WithEvents panelPreview As System.Windows.Forms.Panel
    Private WithEvents checkLoop As System.Windows.Forms.CheckBox
    Private WithEvents checkOutput As System.Windows.Forms.CheckBox
    Private WithEvents buttonCG As System.Windows.Forms.Button
    Private WithEvents comboRes As System.Windows.Forms.ComboBox
    Private WithEvents btSetInOut As System.Windows.Forms.Button
    Private WithEvents buttonTest As System.Windows.Forms.Button
    Private WithEvents buttonDown As System.Windows.Forms.Button
    Private WithEvents buttonUp As System.Windows.Forms.Button
    Private WithEvents buttonRemove As System.Windows.Forms.Button
    Private WithEvents trackBarAudio As System.Windows.Forms.TrackBar
    Private WithEvents checkBoxAudio As System.Windows.Forms.CheckBox
    Private WithEvents checkKeepAspect As System.Windows.Forms.CheckBox
    Private WithEvents buttonFullScreen As System.Windows.Forms.Button
    Private WithEvents buttonExpand As System.Windows.Forms.Button
    Private WithEvents buttonLoad As System.Windows.Forms.Button
    Private WithEvents buttonSave As System.Windows.Forms.Button
    Private WithEvents buttonTest2 As System.Windows.Forms.Button
    Private WithEvents checkBoxHTTP As System.Windows.Forms.CheckBox
    Private WithEvents buttonConvert As System.Windows.Forms.Button
    Private WithEvents comboBoxBack As System.Windows.Forms.ComboBox
    Private WithEvents buttonAddSink As System.Windows.Forms.Button
    Private WithEvents comboKeyInputDL As System.Windows.Forms.ComboBox
    Private WithEvents comboBoxKeyType As System.Windows.Forms.ComboBox
    Private WithEvents checkBoxNoCheck As System.Windows.Forms.CheckBox
    Private WithEvents trackBarRight As System.Windows.Forms.TrackBar
    Private WithEvents trackBarLeft As System.Windows.Forms.TrackBar
    Private WithEvents timerVU As System.Windows.Forms.Timer
    Private WithEvents comboBoxPreviewType As System.Windows.Forms.ComboBox
    Private WithEvents timerStat As System.Windows.Forms.Timer
    Private WithEvents checkPreview As System.Windows.Forms.CheckBox
    Private WithEvents buttonSecondPreview As System.Windows.Forms.Button
End Class

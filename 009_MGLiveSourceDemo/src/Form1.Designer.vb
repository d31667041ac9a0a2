Option Strict Off
Option Explicit On
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.comboInput = New System.Windows.Forms.ComboBox
        Me.label3 = New System.Windows.Forms.Label
        Me.comboFormatVid = New System.Windows.Forms.ComboBox
        Me.groupBoxDevice = New System.Windows.Forms.GroupBox
        Me.buttonLoad = New System.Windows.Forms.Button
        Me.buttonSave = New System.Windows.Forms.Button
        Me.comboAudDevice3 = New System.Windows.Forms.ComboBox
        Me.comboAudDevice2 = New System.Windows.Forms.ComboBox
        Me.checkRegisterVSources = New System.Windows.Forms.CheckBox
        Me.label13 = New System.Windows.Forms.Label
        Me.comboFormatAud = New System.Windows.Forms.ComboBox
        Me.buttonClose = New System.Windows.Forms.Button
        Me.label2 = New System.Windows.Forms.Label
        Me.label1 = New System.Windows.Forms.Label
        Me.comboVidDevice = New System.Windows.Forms.ComboBox
        Me.label5 = New System.Windows.Forms.Label
        Me.comboAudDevice = New System.Windows.Forms.ComboBox
        Me.buttonInit = New System.Windows.Forms.Button
        Me.label4 = New System.Windows.Forms.Label
        Me.panelPreview = New System.Windows.Forms.Panel
        Me.labelCapturing = New System.Windows.Forms.Label
        Me.labelRec = New System.Windows.Forms.Label
        Me.groupBoxNetwork = New System.Windows.Forms.GroupBox
        Me.comboVidCodec = New System.Windows.Forms.ComboBox
        Me.checkBoxProfile = New System.Windows.Forms.CheckBox
        Me.comboAudCodec = New System.Windows.Forms.ComboBox
        Me.checkBoxMutual = New System.Windows.Forms.CheckBox
        Me.numericPort = New System.Windows.Forms.NumericUpDown
        Me.textServerURL = New System.Windows.Forms.TextBox
        Me.label11 = New System.Windows.Forms.Label
        Me.checkBoxMMS = New System.Windows.Forms.CheckBox
        Me.label10 = New System.Windows.Forms.Label
        Me.checkBoxHTTP = New System.Windows.Forms.CheckBox
        Me.buttonSwitch = New System.Windows.Forms.Button
        Me.comboAudFormat = New System.Windows.Forms.ComboBox
        Me.label8 = New System.Windows.Forms.Label
        Me.numericBitrate = New System.Windows.Forms.NumericUpDown
        Me.buttonStop = New System.Windows.Forms.Button
        Me.label7 = New System.Windows.Forms.Label
        Me.label6 = New System.Windows.Forms.Label
        Me.buttonStart = New System.Windows.Forms.Button
        Me.label9 = New System.Windows.Forms.Label
        Me.buttonCG = New System.Windows.Forms.Button
        Me.colorDialogKey = New System.Windows.Forms.ColorDialog
        Me.openFileImage = New System.Windows.Forms.OpenFileDialog
        Me.fontDialogText = New System.Windows.Forms.FontDialog
        Me.colorDialogText = New System.Windows.Forms.ColorDialog
        Me.buttonBitmap = New System.Windows.Forms.Button
        Me.checkKeepAspect = New System.Windows.Forms.CheckBox
        Me.checkBoxAudio = New System.Windows.Forms.CheckBox
        Me.label12 = New System.Windows.Forms.Label
        Me.panelAudio = New System.Windows.Forms.Panel
        Me.labelLevelRight = New System.Windows.Forms.Label
        Me.trackBarRight = New System.Windows.Forms.TrackBar
        Me.label14 = New System.Windows.Forms.Label
        Me.labelLevelLeft = New System.Windows.Forms.Label
        Me.trackBarLeft = New System.Windows.Forms.TrackBar
        Me.timerVU = New System.Windows.Forms.Timer(Me.components)
        Me.checkBoxVideo = New System.Windows.Forms.CheckBox
        Me.saveFileWMV = New System.Windows.Forms.SaveFileDialog
        Me.openFilePRX = New System.Windows.Forms.OpenFileDialog
        Me.saveFileLive = New System.Windows.Forms.SaveFileDialog
        Me.openFileLive = New System.Windows.Forms.OpenFileDialog
        Me.labelAudQ = New System.Windows.Forms.Label
        Me.labelVidQ = New System.Windows.Forms.Label
        Me.timerQuality = New System.Windows.Forms.Timer(Me.components)
        Me.panel3 = New System.Windows.Forms.Panel
        Me.label15 = New System.Windows.Forms.Label
        Me.buttonCGConfig = New System.Windows.Forms.Button
        Me.buttonCGShowPP = New System.Windows.Forms.Button
        Me.checkBoxCGDemo = New System.Windows.Forms.CheckBox
        Me.panelTemplate = New System.Windows.Forms.Panel
        Me.labelWarn = New System.Windows.Forms.Label
        Me.buttonCGLoad = New System.Windows.Forms.Button
        Me.label16 = New System.Windows.Forms.Label
        Me.numericEnterTime = New System.Windows.Forms.NumericUpDown
        Me.label17 = New System.Windows.Forms.Label
        Me.label18 = New System.Windows.Forms.Label
        Me.numericShowTime = New System.Windows.Forms.NumericUpDown
        Me.label19 = New System.Windows.Forms.Label
        Me.buttonCGShowBanner = New System.Windows.Forms.Button
        Me.textBoxBannerContent = New System.Windows.Forms.TextBox
        Me.label20 = New System.Windows.Forms.Label
        Me.textBoxBannerTitle = New System.Windows.Forms.TextBox
        Me.label21 = New System.Windows.Forms.Label
        Me.label22 = New System.Windows.Forms.Label
        Me.buttonCGBrowseNews = New System.Windows.Forms.Button
        Me.checkBoxCGNews = New System.Windows.Forms.CheckBox
        Me.buttonCGBrowseStocks = New System.Windows.Forms.Button
        Me.buttonCGBrowseWeather = New System.Windows.Forms.Button
        Me.checkBoxCGStocks = New System.Windows.Forms.CheckBox
        Me.buttonCGChangeTitle = New System.Windows.Forms.Button
        Me.textBoxTitle = New System.Windows.Forms.TextBox
        Me.checkBoxCGTitle = New System.Windows.Forms.CheckBox
        Me.checkBoxCGLogo = New System.Windows.Forms.CheckBox
        Me.panel2 = New System.Windows.Forms.Panel
        Me.label23 = New System.Windows.Forms.Label
        Me.label24 = New System.Windows.Forms.Label
        Me.comboBoxCGDemoFile = New System.Windows.Forms.ComboBox
        Me.label25 = New System.Windows.Forms.Label
        Me.labelVidGrabber = New System.Windows.Forms.Label
        Me.labelAudGrabber = New System.Windows.Forms.Label
        Me.groupBoxCapture = New System.Windows.Forms.GroupBox
        Me.buttonAProps = New System.Windows.Forms.Button
        Me.buttonVProps = New System.Windows.Forms.Button
        Me.label30 = New System.Windows.Forms.Label
        Me.comboBoxCapFormat = New System.Windows.Forms.ComboBox
        Me.buttonMuxProps = New System.Windows.Forms.Button
        Me.buttonSwitchCap = New System.Windows.Forms.Button
        Me.buttonStopCap = New System.Windows.Forms.Button
        Me.buttonStartCap = New System.Windows.Forms.Button
        Me.comboVidCodecCap = New System.Windows.Forms.ComboBox
        Me.comboAudCodecCap = New System.Windows.Forms.ComboBox
        Me.comboAudFormatCap = New System.Windows.Forms.ComboBox
        Me.label26 = New System.Windows.Forms.Label
        Me.numericRateCap = New System.Windows.Forms.NumericUpDown
        Me.label27 = New System.Windows.Forms.Label
        Me.label28 = New System.Windows.Forms.Label
        Me.label29 = New System.Windows.Forms.Label
        Me.OptionMpeg = New System.Windows.Forms.RadioButton
        Me.OptionAVI = New System.Windows.Forms.RadioButton
        Me.OptionASF = New System.Windows.Forms.RadioButton
        Me.OptionDV = New System.Windows.Forms.RadioButton
        Me.groupBoxDevice.SuspendLayout()
        Me.panelPreview.SuspendLayout()
        Me.groupBoxNetwork.SuspendLayout()
        CType(Me.numericPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numericBitrate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelAudio.SuspendLayout()
        CType(Me.trackBarRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackBarLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel3.SuspendLayout()
        Me.panelTemplate.SuspendLayout()
        CType(Me.numericEnterTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numericShowTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel2.SuspendLayout()
        Me.groupBoxCapture.SuspendLayout()
        CType(Me.numericRateCap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'comboInput
        '
        Me.comboInput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboInput.Enabled = False
        Me.comboInput.Location = New System.Drawing.Point(7, 122)
        Me.comboInput.Name = "comboInput"
        Me.comboInput.Size = New System.Drawing.Size(178, 21)
        Me.comboInput.TabIndex = 16
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(7, 58)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(100, 16)
        Me.label3.TabIndex = 21
        Me.label3.Text = "Video Format:"
        '
        'comboFormatVid
        '
        Me.comboFormatVid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboFormatVid.Enabled = False
        Me.comboFormatVid.Location = New System.Drawing.Point(7, 74)
        Me.comboFormatVid.Name = "comboFormatVid"
        Me.comboFormatVid.Size = New System.Drawing.Size(178, 21)
        Me.comboFormatVid.TabIndex = 20
        '
        'groupBoxDevice
        '
        Me.groupBoxDevice.Controls.Add(Me.buttonLoad)
        Me.groupBoxDevice.Controls.Add(Me.buttonSave)
        Me.groupBoxDevice.Controls.Add(Me.comboAudDevice3)
        Me.groupBoxDevice.Controls.Add(Me.comboAudDevice2)
        Me.groupBoxDevice.Controls.Add(Me.checkRegisterVSources)
        Me.groupBoxDevice.Controls.Add(Me.label13)
        Me.groupBoxDevice.Controls.Add(Me.comboFormatAud)
        Me.groupBoxDevice.Controls.Add(Me.buttonClose)
        Me.groupBoxDevice.Controls.Add(Me.label2)
        Me.groupBoxDevice.Controls.Add(Me.label1)
        Me.groupBoxDevice.Controls.Add(Me.comboVidDevice)
        Me.groupBoxDevice.Controls.Add(Me.label5)
        Me.groupBoxDevice.Controls.Add(Me.comboAudDevice)
        Me.groupBoxDevice.Controls.Add(Me.buttonInit)
        Me.groupBoxDevice.Controls.Add(Me.comboInput)
        Me.groupBoxDevice.Controls.Add(Me.label3)
        Me.groupBoxDevice.Controls.Add(Me.comboFormatVid)
        Me.groupBoxDevice.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.groupBoxDevice.Location = New System.Drawing.Point(8, 45)
        Me.groupBoxDevice.Name = "groupBoxDevice"
        Me.groupBoxDevice.Size = New System.Drawing.Size(384, 196)
        Me.groupBoxDevice.TabIndex = 37
        Me.groupBoxDevice.TabStop = False
        Me.groupBoxDevice.Text = "Input Devices:"
        '
        'buttonLoad
        '
        Me.buttonLoad.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonLoad.Location = New System.Drawing.Point(289, 148)
        Me.buttonLoad.Name = "buttonLoad"
        Me.buttonLoad.Size = New System.Drawing.Size(84, 23)
        Me.buttonLoad.TabIndex = 32
        Me.buttonLoad.Text = "Load"
        '
        'buttonSave
        '
        Me.buttonSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonSave.Location = New System.Drawing.Point(194, 148)
        Me.buttonSave.Name = "buttonSave"
        Me.buttonSave.Size = New System.Drawing.Size(84, 23)
        Me.buttonSave.TabIndex = 31
        Me.buttonSave.Text = "Save"
        '
        'comboAudDevice3
        '
        Me.comboAudDevice3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboAudDevice3.Location = New System.Drawing.Point(196, 83)
        Me.comboAudDevice3.Name = "comboAudDevice3"
        Me.comboAudDevice3.Size = New System.Drawing.Size(179, 21)
        Me.comboAudDevice3.TabIndex = 30
        '
        'comboAudDevice2
        '
        Me.comboAudDevice2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboAudDevice2.Location = New System.Drawing.Point(196, 57)
        Me.comboAudDevice2.Name = "comboAudDevice2"
        Me.comboAudDevice2.Size = New System.Drawing.Size(179, 21)
        Me.comboAudDevice2.TabIndex = 29
        '
        'checkRegisterVSources
        '
        Me.checkRegisterVSources.AutoSize = True
        Me.checkRegisterVSources.Location = New System.Drawing.Point(7, 176)
        Me.checkRegisterVSources.Name = "checkRegisterVSources"
        Me.checkRegisterVSources.Size = New System.Drawing.Size(204, 17)
        Me.checkRegisterVSources.TabIndex = 28
        Me.checkRegisterVSources.Text = "Register Audio / Video virtual sources"
        Me.checkRegisterVSources.UseVisualStyleBackColor = True
        '
        'label13
        '
        Me.label13.Location = New System.Drawing.Point(194, 106)
        Me.label13.Name = "label13"
        Me.label13.Size = New System.Drawing.Size(100, 16)
        Me.label13.TabIndex = 27
        Me.label13.Text = "Audio Format:"
        '
        'comboFormatAud
        '
        Me.comboFormatAud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboFormatAud.Enabled = False
        Me.comboFormatAud.Location = New System.Drawing.Point(195, 122)
        Me.comboFormatAud.Name = "comboFormatAud"
        Me.comboFormatAud.Size = New System.Drawing.Size(179, 21)
        Me.comboFormatAud.TabIndex = 26
        '
        'buttonClose
        '
        Me.buttonClose.Enabled = False
        Me.buttonClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonClose.Location = New System.Drawing.Point(100, 148)
        Me.buttonClose.Name = "buttonClose"
        Me.buttonClose.Size = New System.Drawing.Size(84, 23)
        Me.buttonClose.TabIndex = 25
        Me.buttonClose.Text = "Close"
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(7, 106)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(100, 16)
        Me.label2.TabIndex = 24
        Me.label2.Text = "Input Line:"
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(7, 15)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(100, 16)
        Me.label1.TabIndex = 15
        Me.label1.Text = "Video Device:"
        '
        'comboVidDevice
        '
        Me.comboVidDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboVidDevice.Location = New System.Drawing.Point(7, 31)
        Me.comboVidDevice.Name = "comboVidDevice"
        Me.comboVidDevice.Size = New System.Drawing.Size(179, 21)
        Me.comboVidDevice.TabIndex = 14
        '
        'label5
        '
        Me.label5.Location = New System.Drawing.Point(196, 15)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(100, 16)
        Me.label5.TabIndex = 23
        Me.label5.Text = "Audio Devices:"
        '
        'comboAudDevice
        '
        Me.comboAudDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboAudDevice.Location = New System.Drawing.Point(196, 31)
        Me.comboAudDevice.Name = "comboAudDevice"
        Me.comboAudDevice.Size = New System.Drawing.Size(179, 21)
        Me.comboAudDevice.TabIndex = 22
        '
        'buttonInit
        '
        Me.buttonInit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonInit.Location = New System.Drawing.Point(9, 148)
        Me.buttonInit.Name = "buttonInit"
        Me.buttonInit.Size = New System.Drawing.Size(84, 23)
        Me.buttonInit.TabIndex = 19
        Me.buttonInit.Text = "Init"
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(27, 1)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(192, 48)
        Me.label4.TabIndex = 36
        Me.label4.Text = "AlnoDex MGLiveSource Demo Copyright 2007-09 AlnoDex http://www.alnodex.c" & _
            "om"
        Me.label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panelPreview
        '
        Me.panelPreview.BackColor = System.Drawing.Color.DodgerBlue
        Me.panelPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelPreview.Controls.Add(Me.labelCapturing)
        Me.panelPreview.Controls.Add(Me.labelRec)
        Me.panelPreview.Location = New System.Drawing.Point(398, 3)
        Me.panelPreview.Name = "panelPreview"
        Me.panelPreview.Size = New System.Drawing.Size(480, 384)
        Me.panelPreview.TabIndex = 38
        '
        'labelCapturing
        '
        Me.labelCapturing.BackColor = System.Drawing.Color.Red
        Me.labelCapturing.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.labelCapturing.ForeColor = System.Drawing.Color.White
        Me.labelCapturing.Location = New System.Drawing.Point(3, 25)
        Me.labelCapturing.Name = "labelCapturing"
        Me.labelCapturing.Size = New System.Drawing.Size(167, 16)
        Me.labelCapturing.TabIndex = 1
        Me.labelCapturing.Text = "Capturing"
        Me.labelCapturing.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.labelCapturing.Visible = False
        '
        'labelRec
        '
        Me.labelRec.BackColor = System.Drawing.Color.Red
        Me.labelRec.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.labelRec.ForeColor = System.Drawing.Color.White
        Me.labelRec.Location = New System.Drawing.Point(3, 5)
        Me.labelRec.Name = "labelRec"
        Me.labelRec.Size = New System.Drawing.Size(167, 16)
        Me.labelRec.TabIndex = 0
        Me.labelRec.Text = "WMV Streaming"
        Me.labelRec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.labelRec.Visible = False
        '
        'groupBoxNetwork
        '
        Me.groupBoxNetwork.Controls.Add(Me.comboVidCodec)
        Me.groupBoxNetwork.Controls.Add(Me.checkBoxProfile)
        Me.groupBoxNetwork.Controls.Add(Me.comboAudCodec)
        Me.groupBoxNetwork.Controls.Add(Me.checkBoxMutual)
        Me.groupBoxNetwork.Controls.Add(Me.numericPort)
        Me.groupBoxNetwork.Controls.Add(Me.textServerURL)
        Me.groupBoxNetwork.Controls.Add(Me.label11)
        Me.groupBoxNetwork.Controls.Add(Me.checkBoxMMS)
        Me.groupBoxNetwork.Controls.Add(Me.label10)
        Me.groupBoxNetwork.Controls.Add(Me.checkBoxHTTP)
        Me.groupBoxNetwork.Controls.Add(Me.buttonSwitch)
        Me.groupBoxNetwork.Controls.Add(Me.comboAudFormat)
        Me.groupBoxNetwork.Controls.Add(Me.label8)
        Me.groupBoxNetwork.Controls.Add(Me.numericBitrate)
        Me.groupBoxNetwork.Controls.Add(Me.buttonStop)
        Me.groupBoxNetwork.Controls.Add(Me.label7)
        Me.groupBoxNetwork.Controls.Add(Me.label6)
        Me.groupBoxNetwork.Controls.Add(Me.buttonStart)
        Me.groupBoxNetwork.Controls.Add(Me.label9)
        Me.groupBoxNetwork.Enabled = False
        Me.groupBoxNetwork.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.groupBoxNetwork.Location = New System.Drawing.Point(9, 245)
        Me.groupBoxNetwork.Name = "groupBoxNetwork"
        Me.groupBoxNetwork.Size = New System.Drawing.Size(383, 177)
        Me.groupBoxNetwork.TabIndex = 39
        Me.groupBoxNetwork.TabStop = False
        Me.groupBoxNetwork.Text = "Network Broadcasting"
        '
        'comboVidCodec
        '
        Me.comboVidCodec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboVidCodec.Location = New System.Drawing.Point(8, 39)
        Me.comboVidCodec.Name = "comboVidCodec"
        Me.comboVidCodec.Size = New System.Drawing.Size(178, 21)
        Me.comboVidCodec.TabIndex = 26
        '
        'checkBoxProfile
        '
        Me.checkBoxProfile.AutoSize = True
        Me.checkBoxProfile.Location = New System.Drawing.Point(107, 18)
        Me.checkBoxProfile.Name = "checkBoxProfile"
        Me.checkBoxProfile.Size = New System.Drawing.Size(76, 17)
        Me.checkBoxProfile.TabIndex = 77
        Me.checkBoxProfile.Text = "Use profile"
        Me.checkBoxProfile.UseVisualStyleBackColor = True
        '
        'comboAudCodec
        '
        Me.comboAudCodec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboAudCodec.Location = New System.Drawing.Point(196, 39)
        Me.comboAudCodec.Name = "comboAudCodec"
        Me.comboAudCodec.Size = New System.Drawing.Size(178, 21)
        Me.comboAudCodec.TabIndex = 26
        '
        'checkBoxMutual
        '
        Me.checkBoxMutual.AutoSize = True
        Me.checkBoxMutual.Location = New System.Drawing.Point(271, 17)
        Me.checkBoxMutual.Name = "checkBoxMutual"
        Me.checkBoxMutual.Size = New System.Drawing.Size(106, 17)
        Me.checkBoxMutual.TabIndex = 76
        Me.checkBoxMutual.Text = "Mutual Exclusion"
        Me.checkBoxMutual.UseVisualStyleBackColor = True
        '
        'numericPort
        '
        Me.numericPort.Cursor = System.Windows.Forms.Cursors.Default
        Me.numericPort.Location = New System.Drawing.Point(300, 95)
        Me.numericPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.numericPort.Name = "numericPort"
        Me.numericPort.Size = New System.Drawing.Size(45, 20)
        Me.numericPort.TabIndex = 38
        Me.numericPort.Value = New Decimal(New Integer() {8080, 0, 0, 0})
        '
        'textServerURL
        '
        Me.textServerURL.Location = New System.Drawing.Point(93, 121)
        Me.textServerURL.Name = "textServerURL"
        Me.textServerURL.Size = New System.Drawing.Size(279, 20)
        Me.textServerURL.TabIndex = 42
        '
        'label11
        '
        Me.label11.Location = New System.Drawing.Point(7, 121)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(209, 20)
        Me.label11.TabIndex = 41
        Me.label11.Text = "MMS/RTSP Url:"
        Me.label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'checkBoxMMS
        '
        Me.checkBoxMMS.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.checkBoxMMS.Location = New System.Drawing.Point(8, 93)
        Me.checkBoxMMS.Name = "checkBoxMMS"
        Me.checkBoxMMS.Size = New System.Drawing.Size(176, 24)
        Me.checkBoxMMS.TabIndex = 40
        Me.checkBoxMMS.Text = "MMS/RTSP streaming"
        '
        'label10
        '
        Me.label10.Location = New System.Drawing.Point(347, 95)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(25, 20)
        Me.label10.TabIndex = 39
        Me.label10.Text = "port"
        Me.label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'checkBoxHTTP
        '
        Me.checkBoxHTTP.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.checkBoxHTTP.Location = New System.Drawing.Point(197, 93)
        Me.checkBoxHTTP.Name = "checkBoxHTTP"
        Me.checkBoxHTTP.Size = New System.Drawing.Size(100, 24)
        Me.checkBoxHTTP.TabIndex = 37
        Me.checkBoxHTTP.Text = "HTTP Streaming"
        '
        'buttonSwitch
        '
        Me.buttonSwitch.Enabled = False
        Me.buttonSwitch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonSwitch.Location = New System.Drawing.Point(196, 146)
        Me.buttonSwitch.Name = "buttonSwitch"
        Me.buttonSwitch.Size = New System.Drawing.Size(84, 23)
        Me.buttonSwitch.TabIndex = 100
        Me.buttonSwitch.Text = "Switch"
        '
        'comboAudFormat
        '
        Me.comboAudFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboAudFormat.Location = New System.Drawing.Point(196, 65)
        Me.comboAudFormat.Name = "comboAudFormat"
        Me.comboAudFormat.Size = New System.Drawing.Size(178, 21)
        Me.comboAudFormat.TabIndex = 36
        '
        'label8
        '
        Me.label8.Location = New System.Drawing.Point(8, 66)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(40, 20)
        Me.label8.TabIndex = 35
        Me.label8.Text = "Bitrate:"
        Me.label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numericBitrate
        '
        Me.numericBitrate.Cursor = System.Windows.Forms.Cursors.Default
        Me.numericBitrate.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.numericBitrate.Location = New System.Drawing.Point(56, 66)
        Me.numericBitrate.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numericBitrate.Name = "numericBitrate"
        Me.numericBitrate.Size = New System.Drawing.Size(80, 20)
        Me.numericBitrate.TabIndex = 34
        Me.numericBitrate.Value = New Decimal(New Integer() {600, 0, 0, 0})
        '
        'buttonStop
        '
        Me.buttonStop.Enabled = False
        Me.buttonStop.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonStop.Location = New System.Drawing.Point(103, 146)
        Me.buttonStop.Name = "buttonStop"
        Me.buttonStop.Size = New System.Drawing.Size(84, 23)
        Me.buttonStop.TabIndex = 41
        Me.buttonStop.Text = "Stop"
        '
        'label7
        '
        Me.label7.Location = New System.Drawing.Point(133, 66)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(51, 20)
        Me.label7.TabIndex = 33
        Me.label7.Text = "Kb/sec"
        Me.label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'label6
        '
        Me.label6.Location = New System.Drawing.Point(7, 18)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(100, 16)
        Me.label6.TabIndex = 27
        Me.label6.Text = "Video Codec:"
        '
        'buttonStart
        '
        Me.buttonStart.Enabled = False
        Me.buttonStart.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonStart.Location = New System.Drawing.Point(9, 146)
        Me.buttonStart.Name = "buttonStart"
        Me.buttonStart.Size = New System.Drawing.Size(84, 23)
        Me.buttonStart.TabIndex = 40
        Me.buttonStart.Text = "Start"
        '
        'label9
        '
        Me.label9.Location = New System.Drawing.Point(196, 17)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(100, 16)
        Me.label9.TabIndex = 27
        Me.label9.Text = "Audio Codec:"
        '
        'buttonCG
        '
        Me.buttonCG.Enabled = False
        Me.buttonCG.Location = New System.Drawing.Point(758, 598)
        Me.buttonCG.Name = "buttonCG"
        Me.buttonCG.Size = New System.Drawing.Size(120, 23)
        Me.buttonCG.TabIndex = 70
        Me.buttonCG.Text = "CG Config >>"
        Me.buttonCG.UseVisualStyleBackColor = True
        '
        'colorDialogKey
        '
        '
        'openFileImage
        '
        Me.openFileImage.Filter = "Image Files (*.bmp,*.jpg,*.tga,*.gif,*.png,*.tif,*.wmf,*.rtf)|*.bmp;*.jpg;*.tga;*." & _
            "gif;*.png;*.tif;*.wmf;*.rtf"
        '
        'fontDialogText
        '
        Me.fontDialogText.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        '
        'buttonBitmap
        '
        Me.buttonBitmap.Location = New System.Drawing.Point(758, 573)
        Me.buttonBitmap.Name = "buttonBitmap"
        Me.buttonBitmap.Size = New System.Drawing.Size(120, 23)
        Me.buttonBitmap.TabIndex = 96
        Me.buttonBitmap.Text = "Capture Bitmap"
        Me.buttonBitmap.UseVisualStyleBackColor = True
        '
        'checkKeepAspect
        '
        Me.checkKeepAspect.AutoSize = True
        Me.checkKeepAspect.Checked = True
        Me.checkKeepAspect.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkKeepAspect.Location = New System.Drawing.Point(658, 601)
        Me.checkKeepAspect.Name = "checkKeepAspect"
        Me.checkKeepAspect.Size = New System.Drawing.Size(87, 17)
        Me.checkKeepAspect.TabIndex = 95
        Me.checkKeepAspect.Text = "Keep Aspect"
        Me.checkKeepAspect.UseVisualStyleBackColor = True
        '
        'checkBoxAudio
        '
        Me.checkBoxAudio.AutoSize = True
        Me.checkBoxAudio.Checked = True
        Me.checkBoxAudio.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkBoxAudio.Location = New System.Drawing.Point(6, 5)
        Me.checkBoxAudio.Name = "checkBoxAudio"
        Me.checkBoxAudio.Size = New System.Drawing.Size(94, 17)
        Me.checkBoxAudio.TabIndex = 83
        Me.checkBoxAudio.Text = "Audio Preview"
        Me.checkBoxAudio.UseVisualStyleBackColor = True
        '
        'label12
        '
        Me.label12.AutoSize = True
        Me.label12.Location = New System.Drawing.Point(107, 6)
        Me.label12.Name = "label12"
        Me.label12.Size = New System.Drawing.Size(28, 13)
        Me.label12.TabIndex = 97
        Me.label12.Text = "Left:"
        '
        'panelAudio
        '
        Me.panelAudio.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.panelAudio.Controls.Add(Me.labelLevelRight)
        Me.panelAudio.Controls.Add(Me.trackBarRight)
        Me.panelAudio.Controls.Add(Me.label14)
        Me.panelAudio.Controls.Add(Me.labelLevelLeft)
        Me.panelAudio.Controls.Add(Me.trackBarLeft)
        Me.panelAudio.Controls.Add(Me.checkBoxAudio)
        Me.panelAudio.Controls.Add(Me.label12)
        Me.panelAudio.Location = New System.Drawing.Point(398, 510)
        Me.panelAudio.Name = "panelAudio"
        Me.panelAudio.Size = New System.Drawing.Size(480, 47)
        Me.panelAudio.TabIndex = 98
        '
        'labelLevelRight
        '
        Me.labelLevelRight.BackColor = System.Drawing.Color.Lime
        Me.labelLevelRight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelLevelRight.Location = New System.Drawing.Point(141, 27)
        Me.labelLevelRight.Name = "labelLevelRight"
        Me.labelLevelRight.Size = New System.Drawing.Size(331, 6)
        Me.labelLevelRight.TabIndex = 101
        '
        'trackBarRight
        '
        Me.trackBarRight.AutoSize = False
        Me.trackBarRight.Location = New System.Drawing.Point(135, 24)
        Me.trackBarRight.Maximum = 30
        Me.trackBarRight.Minimum = -60
        Me.trackBarRight.Name = "trackBarRight"
        Me.trackBarRight.Size = New System.Drawing.Size(342, 18)
        Me.trackBarRight.TabIndex = 100
        Me.trackBarRight.TickFrequency = 10
        Me.trackBarRight.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'label14
        '
        Me.label14.AutoSize = True
        Me.label14.Location = New System.Drawing.Point(100, 27)
        Me.label14.Name = "label14"
        Me.label14.Size = New System.Drawing.Size(35, 13)
        Me.label14.TabIndex = 99
        Me.label14.Text = "Right:"
        '
        'labelLevelLeft
        '
        Me.labelLevelLeft.BackColor = System.Drawing.Color.Lime
        Me.labelLevelLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelLevelLeft.Location = New System.Drawing.Point(141, 6)
        Me.labelLevelLeft.Name = "labelLevelLeft"
        Me.labelLevelLeft.Size = New System.Drawing.Size(331, 6)
        Me.labelLevelLeft.TabIndex = 57
        '
        'trackBarLeft
        '
        Me.trackBarLeft.AutoSize = False
        Me.trackBarLeft.Location = New System.Drawing.Point(135, 3)
        Me.trackBarLeft.Maximum = 30
        Me.trackBarLeft.Minimum = -60
        Me.trackBarLeft.Name = "trackBarLeft"
        Me.trackBarLeft.Size = New System.Drawing.Size(342, 18)
        Me.trackBarLeft.TabIndex = 98
        Me.trackBarLeft.TickFrequency = 10
        Me.trackBarLeft.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'timerVU
        '
        '
        'checkBoxVideo
        '
        Me.checkBoxVideo.AutoSize = True
        Me.checkBoxVideo.Checked = True
        Me.checkBoxVideo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkBoxVideo.Location = New System.Drawing.Point(658, 578)
        Me.checkBoxVideo.Name = "checkBoxVideo"
        Me.checkBoxVideo.Size = New System.Drawing.Size(94, 17)
        Me.checkBoxVideo.TabIndex = 99
        Me.checkBoxVideo.Text = "Video Preview"
        Me.checkBoxVideo.UseVisualStyleBackColor = True
        '
        'saveFileWMV
        '
        Me.saveFileWMV.DefaultExt = "wmv"
        Me.saveFileWMV.Filter = "Windows Media Files (*.wmv,*.asf)|*.wmv;*.asf"
        '
        'openFilePRX
        '
        Me.openFilePRX.DefaultExt = "prx"
        Me.openFilePRX.FileName = "openFilePRX"
        Me.openFilePRX.Filter = "Windows Media Profiles (*.prx)|*.prx"
        '
        'saveFileLive
        '
        Me.saveFileLive.DefaultExt = "ml-live"
        Me.saveFileLive.Filter = "AlnoDex Live Source Config (*.ml-live)|*.ml-live"
        '
        'openFileLive
        '
        Me.openFileLive.DefaultExt = "ml-live"
        Me.openFileLive.FileName = "openFilePRX"
        Me.openFileLive.Filter = "AlnoDex Live Source Config (*.ml-live)|*.ml-live"
        '
        'labelAudQ
        '
        Me.labelAudQ.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.labelAudQ.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labelAudQ.Location = New System.Drawing.Point(398, 479)
        Me.labelAudQ.Name = "labelAudQ"
        Me.labelAudQ.Size = New System.Drawing.Size(480, 28)
        Me.labelAudQ.TabIndex = 119
        Me.labelAudQ.Text = "Audio:"
        Me.labelAudQ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labelVidQ
        '
        Me.labelVidQ.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.labelVidQ.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labelVidQ.Location = New System.Drawing.Point(398, 449)
        Me.labelVidQ.Name = "labelVidQ"
        Me.labelVidQ.Size = New System.Drawing.Size(480, 28)
        Me.labelVidQ.TabIndex = 118
        Me.labelVidQ.Text = "Video:"
        Me.labelVidQ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'timerQuality
        '
        Me.timerQuality.Enabled = True
        Me.timerQuality.Interval = 33
        '
        'panel3
        '
        Me.panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.panel3.Controls.Add(Me.label15)
        Me.panel3.Location = New System.Drawing.Point(885, 465)
        Me.panel3.Name = "panel3"
        Me.panel3.Size = New System.Drawing.Size(265, 39)
        Me.panel3.TabIndex = 142
        '
        'label15
        '
        Me.label15.AutoSize = True
        Me.label15.Location = New System.Drawing.Point(5, 5)
        Me.label15.Name = "label15"
        Me.label15.Size = New System.Drawing.Size(106, 26)
        Me.label15.TabIndex = 4
        Me.label15.Text = "Manul CG Controlling" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(advanced)"
        '
        'buttonCGConfig
        '
        Me.buttonCGConfig.Location = New System.Drawing.Point(886, 510)
        Me.buttonCGConfig.Name = "buttonCGConfig"
        Me.buttonCGConfig.Size = New System.Drawing.Size(120, 23)
        Me.buttonCGConfig.TabIndex = 141
        Me.buttonCGConfig.Text = "CG config panel"
        Me.buttonCGConfig.UseVisualStyleBackColor = True
        '
        'buttonCGShowPP
        '
        Me.buttonCGShowPP.Location = New System.Drawing.Point(1029, 510)
        Me.buttonCGShowPP.Name = "buttonCGShowPP"
        Me.buttonCGShowPP.Size = New System.Drawing.Size(120, 23)
        Me.buttonCGShowPP.TabIndex = 140
        Me.buttonCGShowPP.Text = "CG property page"
        Me.buttonCGShowPP.UseVisualStyleBackColor = True
        '
        'checkBoxCGDemo
        '
        Me.checkBoxCGDemo.AutoSize = True
        Me.checkBoxCGDemo.Location = New System.Drawing.Point(884, 3)
        Me.checkBoxCGDemo.Name = "checkBoxCGDemo"
        Me.checkBoxCGDemo.Size = New System.Drawing.Size(119, 17)
        Me.checkBoxCGDemo.TabIndex = 139
        Me.checkBoxCGDemo.Text = "Enable Demo mode"
        Me.checkBoxCGDemo.UseVisualStyleBackColor = True
        '
        'panelTemplate
        '
        Me.panelTemplate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.panelTemplate.Controls.Add(Me.labelWarn)
        Me.panelTemplate.Controls.Add(Me.buttonCGLoad)
        Me.panelTemplate.Controls.Add(Me.label16)
        Me.panelTemplate.Controls.Add(Me.numericEnterTime)
        Me.panelTemplate.Controls.Add(Me.label17)
        Me.panelTemplate.Controls.Add(Me.label18)
        Me.panelTemplate.Controls.Add(Me.numericShowTime)
        Me.panelTemplate.Controls.Add(Me.label19)
        Me.panelTemplate.Controls.Add(Me.buttonCGShowBanner)
        Me.panelTemplate.Controls.Add(Me.textBoxBannerContent)
        Me.panelTemplate.Controls.Add(Me.label20)
        Me.panelTemplate.Controls.Add(Me.textBoxBannerTitle)
        Me.panelTemplate.Controls.Add(Me.label21)
        Me.panelTemplate.Controls.Add(Me.label22)
        Me.panelTemplate.Controls.Add(Me.buttonCGBrowseNews)
        Me.panelTemplate.Controls.Add(Me.checkBoxCGNews)
        Me.panelTemplate.Controls.Add(Me.buttonCGBrowseStocks)
        Me.panelTemplate.Controls.Add(Me.buttonCGBrowseWeather)
        Me.panelTemplate.Controls.Add(Me.checkBoxCGStocks)
        Me.panelTemplate.Controls.Add(Me.buttonCGChangeTitle)
        Me.panelTemplate.Controls.Add(Me.textBoxTitle)
        Me.panelTemplate.Controls.Add(Me.checkBoxCGTitle)
        Me.panelTemplate.Controls.Add(Me.checkBoxCGLogo)
        Me.panelTemplate.Controls.Add(Me.panel2)
        Me.panelTemplate.Controls.Add(Me.comboBoxCGDemoFile)
        Me.panelTemplate.Controls.Add(Me.label25)
        Me.panelTemplate.Enabled = False
        Me.panelTemplate.Location = New System.Drawing.Point(885, 23)
        Me.panelTemplate.Name = "panelTemplate"
        Me.panelTemplate.Size = New System.Drawing.Size(265, 439)
        Me.panelTemplate.TabIndex = 138
        '
        'labelWarn
        '
        Me.labelWarn.BackColor = System.Drawing.Color.Red
        Me.labelWarn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.labelWarn.ForeColor = System.Drawing.Color.White
        Me.labelWarn.Location = New System.Drawing.Point(6, 70)
        Me.labelWarn.Name = "labelWarn"
        Me.labelWarn.Size = New System.Drawing.Size(254, 17)
        Me.labelWarn.TabIndex = 26
        Me.labelWarn.Text = "Note: After load some changes may be lost"
        Me.labelWarn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'buttonCGLoad
        '
        Me.buttonCGLoad.Location = New System.Drawing.Point(204, 45)
        Me.buttonCGLoad.Name = "buttonCGLoad"
        Me.buttonCGLoad.Size = New System.Drawing.Size(56, 23)
        Me.buttonCGLoad.TabIndex = 25
        Me.buttonCGLoad.Text = "Load"
        Me.buttonCGLoad.UseVisualStyleBackColor = True
        '
        'label16
        '
        Me.label16.AutoSize = True
        Me.label16.Location = New System.Drawing.Point(213, 94)
        Me.label16.Name = "label16"
        Me.label16.Size = New System.Drawing.Size(47, 13)
        Me.label16.TabIndex = 24
        Me.label16.Text = "seconds"
        '
        'numericEnterTime
        '
        Me.numericEnterTime.DecimalPlaces = 2
        Me.numericEnterTime.Location = New System.Drawing.Point(155, 91)
        Me.numericEnterTime.Name = "numericEnterTime"
        Me.numericEnterTime.Size = New System.Drawing.Size(52, 20)
        Me.numericEnterTime.TabIndex = 23
        Me.numericEnterTime.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'label17
        '
        Me.label17.AutoSize = True
        Me.label17.Location = New System.Drawing.Point(3, 94)
        Me.label17.Name = "label17"
        Me.label17.Size = New System.Drawing.Size(137, 13)
        Me.label17.TabIndex = 22
        Me.label17.Text = "Default Entance / Exit time:"
        '
        'label18
        '
        Me.label18.AutoSize = True
        Me.label18.Location = New System.Drawing.Point(213, 413)
        Me.label18.Name = "label18"
        Me.label18.Size = New System.Drawing.Size(47, 13)
        Me.label18.TabIndex = 21
        Me.label18.Text = "seconds"
        '
        'numericShowTime
        '
        Me.numericShowTime.DecimalPlaces = 1
        Me.numericShowTime.Location = New System.Drawing.Point(155, 410)
        Me.numericShowTime.Name = "numericShowTime"
        Me.numericShowTime.Size = New System.Drawing.Size(52, 20)
        Me.numericShowTime.TabIndex = 20
        Me.numericShowTime.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'label19
        '
        Me.label19.AutoSize = True
        Me.label19.Location = New System.Drawing.Point(131, 413)
        Me.label19.Name = "label19"
        Me.label19.Size = New System.Drawing.Size(19, 13)
        Me.label19.TabIndex = 19
        Me.label19.Text = "for"
        '
        'buttonCGShowBanner
        '
        Me.buttonCGShowBanner.Enabled = False
        Me.buttonCGShowBanner.Location = New System.Drawing.Point(52, 408)
        Me.buttonCGShowBanner.Name = "buttonCGShowBanner"
        Me.buttonCGShowBanner.Size = New System.Drawing.Size(75, 23)
        Me.buttonCGShowBanner.TabIndex = 18
        Me.buttonCGShowBanner.Text = "Show"
        Me.buttonCGShowBanner.UseVisualStyleBackColor = True
        '
        'textBoxBannerContent
        '
        Me.textBoxBannerContent.AcceptsReturn = True
        Me.textBoxBannerContent.Location = New System.Drawing.Point(52, 363)
        Me.textBoxBannerContent.Multiline = True
        Me.textBoxBannerContent.Name = "textBoxBannerContent"
        Me.textBoxBannerContent.Size = New System.Drawing.Size(208, 39)
        Me.textBoxBannerContent.TabIndex = 17
        Me.textBoxBannerContent.Text = "Put new content here..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "... and here ..."
        '
        'label20
        '
        Me.label20.AutoSize = True
        Me.label20.Location = New System.Drawing.Point(3, 366)
        Me.label20.Name = "label20"
        Me.label20.Size = New System.Drawing.Size(47, 13)
        Me.label20.TabIndex = 16
        Me.label20.Text = "Content:"
        '
        'textBoxBannerTitle
        '
        Me.textBoxBannerTitle.Location = New System.Drawing.Point(52, 337)
        Me.textBoxBannerTitle.Name = "textBoxBannerTitle"
        Me.textBoxBannerTitle.Size = New System.Drawing.Size(208, 20)
        Me.textBoxBannerTitle.TabIndex = 15
        Me.textBoxBannerTitle.Text = "Put new title here..."
        '
        'label21
        '
        Me.label21.AutoSize = True
        Me.label21.Location = New System.Drawing.Point(3, 340)
        Me.label21.Name = "label21"
        Me.label21.Size = New System.Drawing.Size(30, 13)
        Me.label21.TabIndex = 14
        Me.label21.Text = "Title:"
        '
        'label22
        '
        Me.label22.AutoSize = True
        Me.label22.Location = New System.Drawing.Point(3, 318)
        Me.label22.Name = "label22"
        Me.label22.Size = New System.Drawing.Size(74, 13)
        Me.label22.TabIndex = 13
        Me.label22.Text = "Name banner:"
        '
        'buttonCGBrowseNews
        '
        Me.buttonCGBrowseNews.Location = New System.Drawing.Point(52, 289)
        Me.buttonCGBrowseNews.Name = "buttonCGBrowseNews"
        Me.buttonCGBrowseNews.Size = New System.Drawing.Size(196, 23)
        Me.buttonCGBrowseNews.TabIndex = 12
        Me.buttonCGBrowseNews.Text = "Browse for other source for news"
        Me.buttonCGBrowseNews.UseVisualStyleBackColor = True
        '
        'checkBoxCGNews
        '
        Me.checkBoxCGNews.AutoSize = True
        Me.checkBoxCGNews.Enabled = False
        Me.checkBoxCGNews.Location = New System.Drawing.Point(6, 270)
        Me.checkBoxCGNews.Name = "checkBoxCGNews"
        Me.checkBoxCGNews.Size = New System.Drawing.Size(146, 17)
        Me.checkBoxCGNews.TabIndex = 11
        Me.checkBoxCGNews.Text = "Show news line &&  clocks"
        Me.checkBoxCGNews.UseVisualStyleBackColor = True
        '
        'buttonCGBrowseStocks
        '
        Me.buttonCGBrowseStocks.Location = New System.Drawing.Point(52, 241)
        Me.buttonCGBrowseStocks.Name = "buttonCGBrowseStocks"
        Me.buttonCGBrowseStocks.Size = New System.Drawing.Size(196, 23)
        Me.buttonCGBrowseStocks.TabIndex = 10
        Me.buttonCGBrowseStocks.Text = "Browse for other source for stocks"
        Me.buttonCGBrowseStocks.UseVisualStyleBackColor = True
        '
        'buttonCGBrowseWeather
        '
        Me.buttonCGBrowseWeather.Location = New System.Drawing.Point(52, 211)
        Me.buttonCGBrowseWeather.Name = "buttonCGBrowseWeather"
        Me.buttonCGBrowseWeather.Size = New System.Drawing.Size(196, 23)
        Me.buttonCGBrowseWeather.TabIndex = 9
        Me.buttonCGBrowseWeather.Text = "Browse for other source for weather"
        Me.buttonCGBrowseWeather.UseVisualStyleBackColor = True
        '
        'checkBoxCGStocks
        '
        Me.checkBoxCGStocks.AutoSize = True
        Me.checkBoxCGStocks.Enabled = False
        Me.checkBoxCGStocks.Location = New System.Drawing.Point(6, 185)
        Me.checkBoxCGStocks.Name = "checkBoxCGStocks"
        Me.checkBoxCGStocks.Size = New System.Drawing.Size(145, 17)
        Me.checkBoxCGStocks.TabIndex = 8
        Me.checkBoxCGStocks.Text = "Show Stocks &&  Weather"
        Me.checkBoxCGStocks.UseVisualStyleBackColor = True
        '
        'buttonCGChangeTitle
        '
        Me.buttonCGChangeTitle.Location = New System.Drawing.Point(204, 155)
        Me.buttonCGChangeTitle.Name = "buttonCGChangeTitle"
        Me.buttonCGChangeTitle.Size = New System.Drawing.Size(56, 23)
        Me.buttonCGChangeTitle.TabIndex = 7
        Me.buttonCGChangeTitle.Text = "Change"
        Me.buttonCGChangeTitle.UseVisualStyleBackColor = True
        '
        'textBoxTitle
        '
        Me.textBoxTitle.Location = New System.Drawing.Point(23, 157)
        Me.textBoxTitle.Name = "textBoxTitle"
        Me.textBoxTitle.Size = New System.Drawing.Size(175, 20)
        Me.textBoxTitle.TabIndex = 6
        Me.textBoxTitle.Text = "Put new title here..."
        '
        'checkBoxCGTitle
        '
        Me.checkBoxCGTitle.AutoSize = True
        Me.checkBoxCGTitle.Enabled = False
        Me.checkBoxCGTitle.Location = New System.Drawing.Point(6, 136)
        Me.checkBoxCGTitle.Name = "checkBoxCGTitle"
        Me.checkBoxCGTitle.Size = New System.Drawing.Size(76, 17)
        Me.checkBoxCGTitle.TabIndex = 5
        Me.checkBoxCGTitle.Text = "Show Title"
        Me.checkBoxCGTitle.UseVisualStyleBackColor = True
        '
        'checkBoxCGLogo
        '
        Me.checkBoxCGLogo.AutoSize = True
        Me.checkBoxCGLogo.Checked = True
        Me.checkBoxCGLogo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkBoxCGLogo.Enabled = False
        Me.checkBoxCGLogo.Location = New System.Drawing.Point(6, 114)
        Me.checkBoxCGLogo.Name = "checkBoxCGLogo"
        Me.checkBoxCGLogo.Size = New System.Drawing.Size(80, 17)
        Me.checkBoxCGLogo.TabIndex = 4
        Me.checkBoxCGLogo.Text = "Show Logo"
        Me.checkBoxCGLogo.UseVisualStyleBackColor = True
        '
        'panel2
        '
        Me.panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.panel2.Controls.Add(Me.label23)
        Me.panel2.Controls.Add(Me.label24)
        Me.panel2.Location = New System.Drawing.Point(0, 0)
        Me.panel2.Name = "panel2"
        Me.panel2.Size = New System.Drawing.Size(265, 42)
        Me.panel2.TabIndex = 3
        '
        'label23
        '
        Me.label23.AutoSize = True
        Me.label23.Location = New System.Drawing.Point(3, 8)
        Me.label23.Name = "label23"
        Me.label23.Size = New System.Drawing.Size(253, 26)
        Me.label23.TabIndex = 4
        Me.label23.Text = "Template based CG controlling:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- use predefined CG Composition" & _
            " for control overlays"
        '
        'label24
        '
        Me.label24.AutoSize = True
        Me.label24.Location = New System.Drawing.Point(7, 8)
        Me.label24.Name = "label24"
        Me.label24.Size = New System.Drawing.Size(253, 26)
        Me.label24.TabIndex = 3
        Me.label24.Text = "Template based CG controlling:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- use predefined CG Composition" & _
            " for control overlays"
        '
        'comboBoxCGDemoFile
        '
        Me.comboBoxCGDemoFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxCGDemoFile.FormattingEnabled = True
        Me.comboBoxCGDemoFile.Location = New System.Drawing.Point(79, 46)
        Me.comboBoxCGDemoFile.Name = "comboBoxCGDemoFile"
        Me.comboBoxCGDemoFile.Size = New System.Drawing.Size(119, 21)
        Me.comboBoxCGDemoFile.TabIndex = 1
        '
        'label25
        '
        Me.label25.AutoSize = True
        Me.label25.Location = New System.Drawing.Point(3, 50)
        Me.label25.Name = "label25"
        Me.label25.Size = New System.Drawing.Size(73, 13)
        Me.label25.TabIndex = 0
        Me.label25.Text = "Template File:"
        '
        'labelVidGrabber
        '
        Me.labelVidGrabber.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.labelVidGrabber.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labelVidGrabber.Location = New System.Drawing.Point(398, 389)
        Me.labelVidGrabber.Name = "labelVidGrabber"
        Me.labelVidGrabber.Size = New System.Drawing.Size(480, 28)
        Me.labelVidGrabber.TabIndex = 143
        Me.labelVidGrabber.Text = "Video grabber"
        Me.labelVidGrabber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labelAudGrabber
        '
        Me.labelAudGrabber.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.labelAudGrabber.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labelAudGrabber.Location = New System.Drawing.Point(398, 419)
        Me.labelAudGrabber.Name = "labelAudGrabber"
        Me.labelAudGrabber.Size = New System.Drawing.Size(480, 28)
        Me.labelAudGrabber.TabIndex = 144
        Me.labelAudGrabber.Text = "Audio grabber"
        Me.labelAudGrabber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'groupBoxCapture
        '
        Me.groupBoxCapture.Controls.Add(Me.buttonAProps)
        Me.groupBoxCapture.Controls.Add(Me.buttonVProps)
        Me.groupBoxCapture.Controls.Add(Me.label30)
        Me.groupBoxCapture.Controls.Add(Me.comboBoxCapFormat)
        Me.groupBoxCapture.Controls.Add(Me.buttonMuxProps)
        Me.groupBoxCapture.Controls.Add(Me.buttonSwitchCap)
        Me.groupBoxCapture.Controls.Add(Me.buttonStopCap)
        Me.groupBoxCapture.Controls.Add(Me.buttonStartCap)
        Me.groupBoxCapture.Controls.Add(Me.comboVidCodecCap)
        Me.groupBoxCapture.Controls.Add(Me.comboAudCodecCap)
        Me.groupBoxCapture.Controls.Add(Me.comboAudFormatCap)
        Me.groupBoxCapture.Controls.Add(Me.label26)
        Me.groupBoxCapture.Controls.Add(Me.numericRateCap)
        Me.groupBoxCapture.Controls.Add(Me.label27)
        Me.groupBoxCapture.Controls.Add(Me.label28)
        Me.groupBoxCapture.Controls.Add(Me.label29)
        Me.groupBoxCapture.Controls.Add(Me.OptionMpeg)
        Me.groupBoxCapture.Controls.Add(Me.OptionAVI)
        Me.groupBoxCapture.Controls.Add(Me.OptionASF)
        Me.groupBoxCapture.Controls.Add(Me.OptionDV)
        Me.groupBoxCapture.Enabled = False
        Me.groupBoxCapture.Location = New System.Drawing.Point(8, 426)
        Me.groupBoxCapture.Name = "groupBoxCapture"
        Me.groupBoxCapture.Size = New System.Drawing.Size(384, 200)
        Me.groupBoxCapture.TabIndex = 145
        Me.groupBoxCapture.TabStop = False
        Me.groupBoxCapture.Text = "Capturing"
        '
        'buttonAProps
        '
        Me.buttonAProps.Location = New System.Drawing.Point(200, 62)
        Me.buttonAProps.Name = "buttonAProps"
        Me.buttonAProps.Size = New System.Drawing.Size(175, 23)
        Me.buttonAProps.TabIndex = 108
        Me.buttonAProps.Text = "Audio codec props"
        Me.buttonAProps.UseVisualStyleBackColor = True
        '
        'buttonVProps
        '
        Me.buttonVProps.Location = New System.Drawing.Point(200, 38)
        Me.buttonVProps.Name = "buttonVProps"
        Me.buttonVProps.Size = New System.Drawing.Size(175, 23)
        Me.buttonVProps.TabIndex = 107
        Me.buttonVProps.Text = "Video codec props"
        Me.buttonVProps.UseVisualStyleBackColor = True
        '
        'label30
        '
        Me.label30.AutoSize = True
        Me.label30.Location = New System.Drawing.Point(9, 38)
        Me.label30.Name = "label30"
        Me.label30.Size = New System.Drawing.Size(39, 13)
        Me.label30.TabIndex = 106
        Me.label30.Text = "Format"
        '
        'comboBoxCapFormat
        '
        Me.comboBoxCapFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxCapFormat.FormattingEnabled = True
        Me.comboBoxCapFormat.Location = New System.Drawing.Point(10, 55)
        Me.comboBoxCapFormat.Name = "comboBoxCapFormat"
        Me.comboBoxCapFormat.Size = New System.Drawing.Size(177, 21)
        Me.comboBoxCapFormat.TabIndex = 105
        '
        'buttonMuxProps
        '
        Me.buttonMuxProps.Location = New System.Drawing.Point(200, 14)
        Me.buttonMuxProps.Name = "buttonMuxProps"
        Me.buttonMuxProps.Size = New System.Drawing.Size(175, 23)
        Me.buttonMuxProps.TabIndex = 104
        Me.buttonMuxProps.Text = "Muxer props"
        Me.buttonMuxProps.UseVisualStyleBackColor = True
        '
        'buttonSwitchCap
        '
        Me.buttonSwitchCap.Enabled = False
        Me.buttonSwitchCap.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonSwitchCap.Location = New System.Drawing.Point(196, 164)
        Me.buttonSwitchCap.Name = "buttonSwitchCap"
        Me.buttonSwitchCap.Size = New System.Drawing.Size(84, 23)
        Me.buttonSwitchCap.TabIndex = 103
        Me.buttonSwitchCap.Text = "Switch"
        '
        'buttonStopCap
        '
        Me.buttonStopCap.Enabled = False
        Me.buttonStopCap.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonStopCap.Location = New System.Drawing.Point(103, 164)
        Me.buttonStopCap.Name = "buttonStopCap"
        Me.buttonStopCap.Size = New System.Drawing.Size(84, 23)
        Me.buttonStopCap.TabIndex = 102
        Me.buttonStopCap.Text = "Stop"
        '
        'buttonStartCap
        '
        Me.buttonStartCap.Enabled = False
        Me.buttonStartCap.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonStartCap.Location = New System.Drawing.Point(10, 164)
        Me.buttonStartCap.Name = "buttonStartCap"
        Me.buttonStartCap.Size = New System.Drawing.Size(84, 23)
        Me.buttonStartCap.TabIndex = 101
        Me.buttonStartCap.Text = "Start"
        '
        'comboVidCodecCap
        '
        Me.comboVidCodecCap.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboVidCodecCap.Location = New System.Drawing.Point(9, 110)
        Me.comboVidCodecCap.Name = "comboVidCodecCap"
        Me.comboVidCodecCap.Size = New System.Drawing.Size(178, 21)
        Me.comboVidCodecCap.TabIndex = 38
        '
        'comboAudCodecCap
        '
        Me.comboAudCodecCap.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboAudCodecCap.Location = New System.Drawing.Point(197, 110)
        Me.comboAudCodecCap.Name = "comboAudCodecCap"
        Me.comboAudCodecCap.Size = New System.Drawing.Size(178, 21)
        Me.comboAudCodecCap.TabIndex = 37
        '
        'comboAudFormatCap
        '
        Me.comboAudFormatCap.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboAudFormatCap.Location = New System.Drawing.Point(197, 136)
        Me.comboAudFormatCap.Name = "comboAudFormatCap"
        Me.comboAudFormatCap.Size = New System.Drawing.Size(178, 21)
        Me.comboAudFormatCap.TabIndex = 44
        '
        'label26
        '
        Me.label26.Location = New System.Drawing.Point(9, 137)
        Me.label26.Name = "label26"
        Me.label26.Size = New System.Drawing.Size(40, 20)
        Me.label26.TabIndex = 43
        Me.label26.Text = "Bitrate:"
        Me.label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numericRateCap
        '
        Me.numericRateCap.Cursor = System.Windows.Forms.Cursors.Default
        Me.numericRateCap.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.numericRateCap.Location = New System.Drawing.Point(57, 137)
        Me.numericRateCap.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numericRateCap.Name = "numericRateCap"
        Me.numericRateCap.Size = New System.Drawing.Size(80, 20)
        Me.numericRateCap.TabIndex = 42
        Me.numericRateCap.Value = New Decimal(New Integer() {1024, 0, 0, 0})
        '
        'label27
        '
        Me.label27.Location = New System.Drawing.Point(134, 137)
        Me.label27.Name = "label27"
        Me.label27.Size = New System.Drawing.Size(51, 20)
        Me.label27.TabIndex = 41
        Me.label27.Text = "Kb/sec"
        Me.label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'label28
        '
        Me.label28.Location = New System.Drawing.Point(8, 94)
        Me.label28.Name = "label28"
        Me.label28.Size = New System.Drawing.Size(100, 16)
        Me.label28.TabIndex = 39
        Me.label28.Text = "Video Codec:"
        '
        'label29
        '
        Me.label29.Location = New System.Drawing.Point(197, 93)
        Me.label29.Name = "label29"
        Me.label29.Size = New System.Drawing.Size(100, 16)
        Me.label29.TabIndex = 40
        Me.label29.Text = "Audio Codec:"
        '
        'OptionMpeg
        '
        Me.OptionMpeg.AutoSize = True
        Me.OptionMpeg.Location = New System.Drawing.Point(137, 14)
        Me.OptionMpeg.Name = "OptionMpeg"
        Me.OptionMpeg.Size = New System.Drawing.Size(56, 17)
        Me.OptionMpeg.TabIndex = 3
        Me.OptionMpeg.TabStop = True
        Me.OptionMpeg.Text = "MPEG"
        Me.OptionMpeg.UseVisualStyleBackColor = True
        '
        'OptionAVI
        '
        Me.OptionAVI.AutoSize = True
        Me.OptionAVI.Location = New System.Drawing.Point(94, 14)
        Me.OptionAVI.Name = "OptionAVI"
        Me.OptionAVI.Size = New System.Drawing.Size(42, 17)
        Me.OptionAVI.TabIndex = 2
        Me.OptionAVI.TabStop = True
        Me.OptionAVI.Text = "AVI"
        Me.OptionAVI.UseVisualStyleBackColor = True
        '
        'OptionASF
        '
        Me.OptionASF.AutoSize = True
        Me.OptionASF.Location = New System.Drawing.Point(48, 14)
        Me.OptionASF.Name = "OptionASF"
        Me.OptionASF.Size = New System.Drawing.Size(45, 17)
        Me.OptionASF.TabIndex = 1
        Me.OptionASF.TabStop = True
        Me.OptionASF.Text = "ASF"
        Me.OptionASF.UseVisualStyleBackColor = True
        '
        'OptionDV
        '
        Me.OptionDV.AutoSize = True
        Me.OptionDV.Location = New System.Drawing.Point(7, 14)
        Me.OptionDV.Name = "OptionDV"
        Me.OptionDV.Size = New System.Drawing.Size(40, 17)
        Me.OptionDV.TabIndex = 0
        Me.OptionDV.TabStop = True
        Me.OptionDV.Text = "DV"
        Me.OptionDV.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(882, 628)
        Me.Controls.Add(Me.groupBoxCapture)
        Me.Controls.Add(Me.labelAudGrabber)
        Me.Controls.Add(Me.labelVidGrabber)
        Me.Controls.Add(Me.panel3)
        Me.Controls.Add(Me.labelVidQ)
        Me.Controls.Add(Me.buttonCGConfig)
        Me.Controls.Add(Me.buttonCGShowPP)
        Me.Controls.Add(Me.checkBoxCGDemo)
        Me.Controls.Add(Me.panelTemplate)
        Me.Controls.Add(Me.labelAudQ)
        Me.Controls.Add(Me.checkBoxVideo)
        Me.Controls.Add(Me.panelAudio)
        Me.Controls.Add(Me.buttonBitmap)
        Me.Controls.Add(Me.checkKeepAspect)
        Me.Controls.Add(Me.buttonCG)
        Me.Controls.Add(Me.groupBoxNetwork)
        Me.Controls.Add(Me.panelPreview)
        Me.Controls.Add(Me.groupBoxDevice)
        Me.Controls.Add(Me.label4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Broadcast Automation Platform - MGLiveSource WM Streaming Demo"
        Me.groupBoxDevice.ResumeLayout(False)
        Me.groupBoxDevice.PerformLayout()
        Me.panelPreview.ResumeLayout(False)
        Me.groupBoxNetwork.ResumeLayout(False)
        Me.groupBoxNetwork.PerformLayout()
        CType(Me.numericPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numericBitrate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelAudio.ResumeLayout(False)
        Me.panelAudio.PerformLayout()
        CType(Me.trackBarRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackBarLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel3.ResumeLayout(False)
        Me.panel3.PerformLayout()
        Me.panelTemplate.ResumeLayout(False)
        Me.panelTemplate.PerformLayout()
        CType(Me.numericEnterTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numericShowTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel2.ResumeLayout(False)
        Me.panel2.PerformLayout()
        Me.groupBoxCapture.ResumeLayout(False)
        Me.groupBoxCapture.PerformLayout()
        CType(Me.numericRateCap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

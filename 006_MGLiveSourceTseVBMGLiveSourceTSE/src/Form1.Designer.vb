Partial Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.comboInput = New System.Windows.Forms.ComboBox
        Me.label3 = New System.Windows.Forms.Label
        Me.comboFormatVid = New System.Windows.Forms.ComboBox
        Me.checkBoxCompressed = New System.Windows.Forms.CheckBox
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
        Me.labelMotion = New System.Windows.Forms.Label
        Me.labelRec = New System.Windows.Forms.Label
        Me.panel2 = New System.Windows.Forms.Panel
        Me.comboAudDevice3 = New System.Windows.Forms.ComboBox
        Me.comboAudDevice2 = New System.Windows.Forms.ComboBox
        Me.checkBoxAudio = New System.Windows.Forms.CheckBox
        Me.label14 = New System.Windows.Forms.Label
        Me.checkBoxVideo = New System.Windows.Forms.CheckBox
        Me.label10 = New System.Windows.Forms.Label
        Me.numericMemory = New System.Windows.Forms.NumericUpDown
        Me.label11 = New System.Windows.Forms.Label
        Me.label9 = New System.Windows.Forms.Label
        Me.buttonProps = New System.Windows.Forms.Button
        Me.buttonStop = New System.Windows.Forms.Button
        Me.buttonStart = New System.Windows.Forms.Button
        Me.numericMaxSize = New System.Windows.Forms.NumericUpDown
        Me.label7 = New System.Windows.Forms.Label
        Me.comboVidCodec = New System.Windows.Forms.ComboBox
        Me.label6 = New System.Windows.Forms.Label
        Me.colorDialogKey = New System.Windows.Forms.ColorDialog
        Me.openFileImage = New System.Windows.Forms.OpenFileDialog
        Me.fontDialogText = New System.Windows.Forms.FontDialog
        Me.colorDialogText = New System.Windows.Forms.ColorDialog
        Me.saveFileTSE = New System.Windows.Forms.SaveFileDialog
        Me.checkBoxRegVirtual = New System.Windows.Forms.CheckBox
        Me.trackBarTSOffset = New System.Windows.Forms.TrackBar
        Me.label8 = New System.Windows.Forms.Label
        Me.labelTSPos = New System.Windows.Forms.Label
        Me.panelVD = New System.Windows.Forms.Panel
        Me.buttonSetOffset = New System.Windows.Forms.Button
        Me.numericVirtualOffset = New System.Windows.Forms.NumericUpDown
        Me.label32 = New System.Windows.Forms.Label
        Me.panelRec = New System.Windows.Forms.Panel
        Me.checkBoxUseTime = New System.Windows.Forms.CheckBox
        Me.dateTimeTSEStart = New System.Windows.Forms.DateTimePicker
        Me.checkBoxUseMotion = New System.Windows.Forms.CheckBox
        Me.checkBoxRecompress = New System.Windows.Forms.CheckBox
        Me.numericTSEDuration = New System.Windows.Forms.NumericUpDown
        Me.label16 = New System.Windows.Forms.Label
        Me.radioButtonASF = New System.Windows.Forms.RadioButton
        Me.radioButtonAVI = New System.Windows.Forms.RadioButton
        Me.labelTSERec = New System.Windows.Forms.Label
        Me.label17 = New System.Windows.Forms.Label
        Me.label30 = New System.Windows.Forms.Label
        Me.numericTSEOffset = New System.Windows.Forms.NumericUpDown
        Me.label15 = New System.Windows.Forms.Label
        Me.buttonTSERec = New System.Windows.Forms.Button
        Me.panelTSE = New System.Windows.Forms.Panel
        Me.checkBoxMemoryOnly = New System.Windows.Forms.CheckBox
        Me.label31 = New System.Windows.Forms.Label
        Me.numericRate = New System.Windows.Forms.NumericUpDown
        Me.label12 = New System.Windows.Forms.Label
        Me.timerTSE = New System.Windows.Forms.Timer(Me.components)
        Me.saveFileTSERec_AVI = New System.Windows.Forms.SaveFileDialog
        Me.saveFileTSERec_ASF = New System.Windows.Forms.SaveFileDialog
        Me.openFileProfile = New System.Windows.Forms.OpenFileDialog
        Me.timerMotion = New System.Windows.Forms.Timer(Me.components)
        Me.buttonCG = New System.Windows.Forms.Button
        Me.panel3 = New System.Windows.Forms.Panel
        Me.label18 = New System.Windows.Forms.Label
        Me.buttonCGConfig = New System.Windows.Forms.Button
        Me.buttonCGShowPP = New System.Windows.Forms.Button
        Me.checkBoxCGDemo = New System.Windows.Forms.CheckBox
        Me.panelTemplate = New System.Windows.Forms.Panel
        Me.labelWarn = New System.Windows.Forms.Label
        Me.buttonCGLoad = New System.Windows.Forms.Button
        Me.label19 = New System.Windows.Forms.Label
        Me.numericEnterTime = New System.Windows.Forms.NumericUpDown
        Me.label20 = New System.Windows.Forms.Label
        Me.label21 = New System.Windows.Forms.Label
        Me.numericShowTime = New System.Windows.Forms.NumericUpDown
        Me.label22 = New System.Windows.Forms.Label
        Me.buttonCGShowBanner = New System.Windows.Forms.Button
        Me.textBoxBannerContent = New System.Windows.Forms.TextBox
        Me.label23 = New System.Windows.Forms.Label
        Me.textBoxBannerTitle = New System.Windows.Forms.TextBox
        Me.label24 = New System.Windows.Forms.Label
        Me.label25 = New System.Windows.Forms.Label
        Me.buttonCGBrowseNews = New System.Windows.Forms.Button
        Me.checkBoxCGNews = New System.Windows.Forms.CheckBox
        Me.buttonCGBrowseStocks = New System.Windows.Forms.Button
        Me.buttonCGBrowseWeather = New System.Windows.Forms.Button
        Me.checkBoxCGStocks = New System.Windows.Forms.CheckBox
        Me.buttonCGChangeTitle = New System.Windows.Forms.Button
        Me.textBoxTitle = New System.Windows.Forms.TextBox
        Me.checkBoxCGTitle = New System.Windows.Forms.CheckBox
        Me.checkBoxCGLogo = New System.Windows.Forms.CheckBox
        Me.panel1 = New System.Windows.Forms.Panel
        Me.label26 = New System.Windows.Forms.Label
        Me.label27 = New System.Windows.Forms.Label
        Me.comboBoxCGDemoFile = New System.Windows.Forms.ComboBox
        Me.label28 = New System.Windows.Forms.Label
        Me.panelPreview.SuspendLayout()
        Me.panel2.SuspendLayout()
        CType(Me.numericMemory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numericMaxSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackBarTSOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelVD.SuspendLayout()
        CType(Me.numericVirtualOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelRec.SuspendLayout()
        CType(Me.numericTSEDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numericTSEOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelTSE.SuspendLayout()
        CType(Me.numericRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel3.SuspendLayout()
        Me.panelTemplate.SuspendLayout()
        CType(Me.numericEnterTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numericShowTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'comboInput
        '
        Me.comboInput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboInput.Enabled = False
        Me.comboInput.Location = New System.Drawing.Point(10, 310)
        Me.comboInput.Name = "comboInput"
        Me.comboInput.Size = New System.Drawing.Size(176, 21)
        Me.comboInput.TabIndex = 16
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(10, 119)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(100, 16)
        Me.label3.TabIndex = 21
        Me.label3.Text = "Video Format:"
        '
        'comboFormatVid
        '
        Me.comboFormatVid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboFormatVid.Enabled = False
        Me.comboFormatVid.Location = New System.Drawing.Point(10, 135)
        Me.comboFormatVid.Name = "comboFormatVid"
        Me.comboFormatVid.Size = New System.Drawing.Size(176, 21)
        Me.comboFormatVid.TabIndex = 20
        '
        'checkBoxCompressed
        '
        Me.checkBoxCompressed.AutoSize = True
        Me.checkBoxCompressed.Location = New System.Drawing.Point(10, 74)
        Me.checkBoxCompressed.Name = "checkBoxCompressed"
        Me.checkBoxCompressed.Size = New System.Drawing.Size(177, 17)
        Me.checkBoxCompressed.TabIndex = 28
        Me.checkBoxCompressed.Text = "Compressed ( for DV Cam Only )"
        Me.checkBoxCompressed.UseVisualStyleBackColor = True
        '
        'label13
        '
        Me.label13.Location = New System.Drawing.Point(8, 255)
        Me.label13.Name = "label13"
        Me.label13.Size = New System.Drawing.Size(100, 16)
        Me.label13.TabIndex = 27
        Me.label13.Text = "Audio Format:"
        '
        'comboFormatAud
        '
        Me.comboFormatAud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboFormatAud.Enabled = False
        Me.comboFormatAud.Location = New System.Drawing.Point(9, 271)
        Me.comboFormatAud.Name = "comboFormatAud"
        Me.comboFormatAud.Size = New System.Drawing.Size(176, 21)
        Me.comboFormatAud.TabIndex = 26
        '
        'buttonClose
        '
        Me.buttonClose.Enabled = False
        Me.buttonClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonClose.Location = New System.Drawing.Point(106, 339)
        Me.buttonClose.Name = "buttonClose"
        Me.buttonClose.Size = New System.Drawing.Size(80, 23)
        Me.buttonClose.TabIndex = 25
        Me.buttonClose.Text = "Close"
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(10, 294)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(100, 16)
        Me.label2.TabIndex = 24
        Me.label2.Text = "Input Line:"
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(10, 31)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(100, 16)
        Me.label1.TabIndex = 15
        Me.label1.Text = "Video Device:"
        '
        'comboVidDevice
        '
        Me.comboVidDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboVidDevice.Location = New System.Drawing.Point(10, 47)
        Me.comboVidDevice.Name = "comboVidDevice"
        Me.comboVidDevice.Size = New System.Drawing.Size(176, 21)
        Me.comboVidDevice.TabIndex = 14
        '
        'label5
        '
        Me.label5.Location = New System.Drawing.Point(10, 158)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(100, 16)
        Me.label5.TabIndex = 23
        Me.label5.Text = "Audio Devices:"
        '
        'comboAudDevice
        '
        Me.comboAudDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboAudDevice.Location = New System.Drawing.Point(10, 174)
        Me.comboAudDevice.Name = "comboAudDevice"
        Me.comboAudDevice.Size = New System.Drawing.Size(176, 21)
        Me.comboAudDevice.TabIndex = 22
        '
        'buttonInit
        '
        Me.buttonInit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonInit.Location = New System.Drawing.Point(10, 339)
        Me.buttonInit.Name = "buttonInit"
        Me.buttonInit.Size = New System.Drawing.Size(80, 23)
        Me.buttonInit.TabIndex = 19
        Me.buttonInit.Text = "Init"
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(2, 10)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(204, 48)
        Me.label4.TabIndex = 36
        Me.label4.Text = "AlnoDex MGLiveSource/TSE Demo " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Copyright 2007-09 AlnoDex " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "http://www.vendor.example"
        Me.label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panelPreview
        '
        Me.panelPreview.BackColor = System.Drawing.Color.DodgerBlue
        Me.panelPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelPreview.Controls.Add(Me.labelMotion)
        Me.panelPreview.Controls.Add(Me.labelRec)
        Me.panelPreview.Location = New System.Drawing.Point(208, 8)
        Me.panelPreview.Name = "panelPreview"
        Me.panelPreview.Size = New System.Drawing.Size(720, 576)
        Me.panelPreview.TabIndex = 38
        '
        'labelMotion
        '
        Me.labelMotion.BackColor = System.Drawing.Color.Red
        Me.labelMotion.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.labelMotion.ForeColor = System.Drawing.Color.White
        Me.labelMotion.Location = New System.Drawing.Point(3, 535)
        Me.labelMotion.Name = "labelMotion"
        Me.labelMotion.Size = New System.Drawing.Size(709, 15)
        Me.labelMotion.TabIndex = 1
        Me.labelMotion.Text = "  Detect Motion    Time:  0.00   Diff Blocks: 0   Slow Diff Blocks: 0"
        Me.labelMotion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labelMotion.Visible = False
        '
        'labelRec
        '
        Me.labelRec.BackColor = System.Drawing.Color.Red
        Me.labelRec.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.labelRec.ForeColor = System.Drawing.Color.White
        Me.labelRec.Location = New System.Drawing.Point(3, 555)
        Me.labelRec.Name = "labelRec"
        Me.labelRec.Size = New System.Drawing.Size(709, 15)
        Me.labelRec.TabIndex = 0
        Me.labelRec.Text = "  TSE Record:  [0:00:00-0:00:00]   0.00 Seconds (00:00:00)"
        Me.labelRec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labelRec.Visible = False
        '
        'panel2
        '
        Me.panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.panel2.Controls.Add(Me.comboAudDevice3)
        Me.panel2.Controls.Add(Me.comboAudDevice2)
        Me.panel2.Controls.Add(Me.checkBoxAudio)
        Me.panel2.Controls.Add(Me.label14)
        Me.panel2.Controls.Add(Me.checkBoxCompressed)
        Me.panel2.Controls.Add(Me.label1)
        Me.panel2.Controls.Add(Me.checkBoxVideo)
        Me.panel2.Controls.Add(Me.label13)
        Me.panel2.Controls.Add(Me.comboFormatVid)
        Me.panel2.Controls.Add(Me.comboFormatAud)
        Me.panel2.Controls.Add(Me.label3)
        Me.panel2.Controls.Add(Me.buttonClose)
        Me.panel2.Controls.Add(Me.comboInput)
        Me.panel2.Controls.Add(Me.label2)
        Me.panel2.Controls.Add(Me.buttonInit)
        Me.panel2.Controls.Add(Me.comboAudDevice)
        Me.panel2.Controls.Add(Me.comboVidDevice)
        Me.panel2.Controls.Add(Me.label5)
        Me.panel2.Location = New System.Drawing.Point(8, 61)
        Me.panel2.Name = "panel2"
        Me.panel2.Size = New System.Drawing.Size(194, 399)
        Me.panel2.TabIndex = 77
        '
        'comboAudDevice3
        '
        Me.comboAudDevice3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboAudDevice3.Location = New System.Drawing.Point(10, 228)
        Me.comboAudDevice3.Name = "comboAudDevice3"
        Me.comboAudDevice3.Size = New System.Drawing.Size(176, 21)
        Me.comboAudDevice3.TabIndex = 75
        '
        'comboAudDevice2
        '
        Me.comboAudDevice2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboAudDevice2.Location = New System.Drawing.Point(10, 201)
        Me.comboAudDevice2.Name = "comboAudDevice2"
        Me.comboAudDevice2.Size = New System.Drawing.Size(176, 21)
        Me.comboAudDevice2.TabIndex = 74
        '
        'checkBoxAudio
        '
        Me.checkBoxAudio.AutoSize = True
        Me.checkBoxAudio.Location = New System.Drawing.Point(101, 372)
        Me.checkBoxAudio.Name = "checkBoxAudio"
        Me.checkBoxAudio.Size = New System.Drawing.Size(94, 17)
        Me.checkBoxAudio.TabIndex = 73
        Me.checkBoxAudio.Text = "Audio Preview"
        Me.checkBoxAudio.UseVisualStyleBackColor = True
        '
        'label14
        '
        Me.label14.AutoSize = True
        Me.label14.Location = New System.Drawing.Point(6, 6)
        Me.label14.Name = "label14"
        Me.label14.Size = New System.Drawing.Size(179, 13)
        Me.label14.TabIndex = 29
        Me.label14.Text = "AlnoDex MG Live Source Object"
        '
        'checkBoxVideo
        '
        Me.checkBoxVideo.AutoSize = True
        Me.checkBoxVideo.Checked = True
        Me.checkBoxVideo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkBoxVideo.Location = New System.Drawing.Point(8, 371)
        Me.checkBoxVideo.Name = "checkBoxVideo"
        Me.checkBoxVideo.Size = New System.Drawing.Size(94, 17)
        Me.checkBoxVideo.TabIndex = 72
        Me.checkBoxVideo.Text = "Video Preview"
        Me.checkBoxVideo.UseVisualStyleBackColor = True
        '
        'label10
        '
        Me.label10.AutoSize = True
        Me.label10.Location = New System.Drawing.Point(8, 103)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(101, 13)
        Me.label10.TabIndex = 49
        Me.label10.Text = "Memory Buffer Size:"
        '
        'numericMemory
        '
        Me.numericMemory.Cursor = System.Windows.Forms.Cursors.Default
        Me.numericMemory.Location = New System.Drawing.Point(7, 120)
        Me.numericMemory.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.numericMemory.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numericMemory.Name = "numericMemory"
        Me.numericMemory.Size = New System.Drawing.Size(64, 20)
        Me.numericMemory.TabIndex = 48
        Me.numericMemory.Value = New Decimal(New Integer() {64, 0, 0, 0})
        '
        'label11
        '
        Me.label11.Location = New System.Drawing.Point(76, 120)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(27, 20)
        Me.label11.TabIndex = 47
        Me.label11.Text = "MB"
        Me.label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label9
        '
        Me.label9.AutoSize = True
        Me.label9.Location = New System.Drawing.Point(8, 149)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(131, 13)
        Me.label9.TabIndex = 43
        Me.label9.Text = "Time-Shift Buffer Duration:"
        '
        'buttonProps
        '
        Me.buttonProps.Location = New System.Drawing.Point(98, 75)
        Me.buttonProps.Name = "buttonProps"
        Me.buttonProps.Size = New System.Drawing.Size(86, 23)
        Me.buttonProps.TabIndex = 42
        Me.buttonProps.Text = "Codec Props"
        Me.buttonProps.UseVisualStyleBackColor = True
        '
        'buttonStop
        '
        Me.buttonStop.Enabled = False
        Me.buttonStop.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonStop.Location = New System.Drawing.Point(98, 194)
        Me.buttonStop.Name = "buttonStop"
        Me.buttonStop.Size = New System.Drawing.Size(87, 23)
        Me.buttonStop.TabIndex = 41
        Me.buttonStop.Text = "Stop Record"
        '
        'buttonStart
        '
        Me.buttonStart.Enabled = False
        Me.buttonStart.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonStart.Location = New System.Drawing.Point(6, 194)
        Me.buttonStart.Name = "buttonStart"
        Me.buttonStart.Size = New System.Drawing.Size(90, 23)
        Me.buttonStart.TabIndex = 40
        Me.buttonStart.Text = "Start Record"
        '
        'numericMaxSize
        '
        Me.numericMaxSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.numericMaxSize.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.numericMaxSize.Location = New System.Drawing.Point(7, 166)
        Me.numericMaxSize.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numericMaxSize.Name = "numericMaxSize"
        Me.numericMaxSize.Size = New System.Drawing.Size(63, 20)
        Me.numericMaxSize.TabIndex = 34
        Me.numericMaxSize.Value = New Decimal(New Integer() {3600, 0, 0, 0})
        '
        'label7
        '
        Me.label7.Location = New System.Drawing.Point(76, 165)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(27, 20)
        Me.label7.TabIndex = 33
        Me.label7.Text = "sec"
        Me.label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'comboVidCodec
        '
        Me.comboVidCodec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboVidCodec.Location = New System.Drawing.Point(8, 49)
        Me.comboVidCodec.Name = "comboVidCodec"
        Me.comboVidCodec.Size = New System.Drawing.Size(176, 21)
        Me.comboVidCodec.TabIndex = 26
        '
        'label6
        '
        Me.label6.Location = New System.Drawing.Point(8, 33)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(100, 16)
        Me.label6.TabIndex = 27
        Me.label6.Text = "Video Codec:"
        '
        'openFileImage
        '
        Me.openFileImage.Filter = "Image Files (*.bmp,*.jpg,*.tga,*.gif,*.png,*.tif,*.wmf,*.rtf)|*.bmp;*.jpg;*.tga;*.g" & _
            "if;*.png;*.tif;*.wmf;*.rtf"
        '
        'saveFileTSE
        '
        Me.saveFileTSE.DefaultExt = "ml-tse"
        Me.saveFileTSE.Filter = "TSE Files (*.ml-tse)|*.ml-tse|All Files|*.*"
        '
        'checkBoxRegVirtual
        '
        Me.checkBoxRegVirtual.AutoSize = True
        Me.checkBoxRegVirtual.Location = New System.Drawing.Point(7, 8)
        Me.checkBoxRegVirtual.Name = "checkBoxRegVirtual"
        Me.checkBoxRegVirtual.Size = New System.Drawing.Size(201, 17)
        Me.checkBoxRegVirtual.TabIndex = 0
        Me.checkBoxRegVirtual.Text = "Register Virtual Audio/Video Sources"
        Me.checkBoxRegVirtual.UseVisualStyleBackColor = True
        '
        'trackBarTSOffset
        '
        Me.trackBarTSOffset.AutoSize = False
        Me.trackBarTSOffset.Enabled = False
        Me.trackBarTSOffset.Location = New System.Drawing.Point(7, 77)
        Me.trackBarTSOffset.Name = "trackBarTSOffset"
        Me.trackBarTSOffset.Size = New System.Drawing.Size(276, 21)
        Me.trackBarTSOffset.TabIndex = 1
        Me.trackBarTSOffset.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'label8
        '
        Me.label8.AutoSize = True
        Me.label8.Location = New System.Drawing.Point(7, 57)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(101, 13)
        Me.label8.TabIndex = 2
        Me.label8.Text = "Source Time Offset:"
        '
        'labelTSPos
        '
        Me.labelTSPos.BackColor = System.Drawing.Color.Black
        Me.labelTSPos.Enabled = False
        Me.labelTSPos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.labelTSPos.ForeColor = System.Drawing.Color.Lime
        Me.labelTSPos.Location = New System.Drawing.Point(7, 33)
        Me.labelTSPos.Name = "labelTSPos"
        Me.labelTSPos.Size = New System.Drawing.Size(276, 15)
        Me.labelTSPos.TabIndex = 3
        Me.labelTSPos.Text = "Time: 00:00:00 (0000.00 seconds backward)"
        Me.labelTSPos.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'panelVD
        '
        Me.panelVD.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.panelVD.Controls.Add(Me.buttonSetOffset)
        Me.panelVD.Controls.Add(Me.numericVirtualOffset)
        Me.panelVD.Controls.Add(Me.labelTSPos)
        Me.panelVD.Controls.Add(Me.label8)
        Me.panelVD.Controls.Add(Me.checkBoxRegVirtual)
        Me.panelVD.Controls.Add(Me.trackBarTSOffset)
        Me.panelVD.Controls.Add(Me.label32)
        Me.panelVD.Enabled = False
        Me.panelVD.Location = New System.Drawing.Point(208, 591)
        Me.panelVD.Name = "panelVD"
        Me.panelVD.Size = New System.Drawing.Size(291, 107)
        Me.panelVD.TabIndex = 75
        '
        'buttonSetOffset
        '
        Me.buttonSetOffset.Location = New System.Drawing.Point(243, 53)
        Me.buttonSetOffset.Name = "buttonSetOffset"
        Me.buttonSetOffset.Size = New System.Drawing.Size(40, 23)
        Me.buttonSetOffset.TabIndex = 15
        Me.buttonSetOffset.Text = "Set"
        Me.buttonSetOffset.UseVisualStyleBackColor = True
        '
        'numericVirtualOffset
        '
        Me.numericVirtualOffset.DecimalPlaces = 2
        Me.numericVirtualOffset.Location = New System.Drawing.Point(109, 54)
        Me.numericVirtualOffset.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numericVirtualOffset.Name = "numericVirtualOffset"
        Me.numericVirtualOffset.Size = New System.Drawing.Size(63, 20)
        Me.numericVirtualOffset.TabIndex = 13
        Me.numericVirtualOffset.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'label32
        '
        Me.label32.AutoSize = True
        Me.label32.Location = New System.Drawing.Point(171, 58)
        Me.label32.Name = "label32"
        Me.label32.Size = New System.Drawing.Size(66, 13)
        Me.label32.TabIndex = 14
        Me.label32.Text = "( sec. back )"
        '
        'panelRec
        '
        Me.panelRec.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.panelRec.Controls.Add(Me.checkBoxUseTime)
        Me.panelRec.Controls.Add(Me.dateTimeTSEStart)
        Me.panelRec.Controls.Add(Me.checkBoxUseMotion)
        Me.panelRec.Controls.Add(Me.checkBoxRecompress)
        Me.panelRec.Controls.Add(Me.numericTSEDuration)
        Me.panelRec.Controls.Add(Me.label16)
        Me.panelRec.Controls.Add(Me.radioButtonASF)
        Me.panelRec.Controls.Add(Me.radioButtonAVI)
        Me.panelRec.Controls.Add(Me.labelTSERec)
        Me.panelRec.Controls.Add(Me.label17)
        Me.panelRec.Controls.Add(Me.label30)
        Me.panelRec.Controls.Add(Me.numericTSEOffset)
        Me.panelRec.Controls.Add(Me.label15)
        Me.panelRec.Controls.Add(Me.buttonTSERec)
        Me.panelRec.Enabled = False
        Me.panelRec.Location = New System.Drawing.Point(505, 590)
        Me.panelRec.Name = "panelRec"
        Me.panelRec.Size = New System.Drawing.Size(306, 108)
        Me.panelRec.TabIndex = 76
        '
        'checkBoxUseTime
        '
        Me.checkBoxUseTime.AutoSize = True
        Me.checkBoxUseTime.Location = New System.Drawing.Point(222, 31)
        Me.checkBoxUseTime.Name = "checkBoxUseTime"
        Me.checkBoxUseTime.Size = New System.Drawing.Size(71, 17)
        Me.checkBoxUseTime.TabIndex = 15
        Me.checkBoxUseTime.Text = "Use Time"
        Me.checkBoxUseTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.checkBoxUseTime.UseVisualStyleBackColor = True
        '
        'dateTimeTSEStart
        '
        Me.dateTimeTSEStart.Enabled = False
        Me.dateTimeTSEStart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dateTimeTSEStart.Location = New System.Drawing.Point(103, 56)
        Me.dateTimeTSEStart.Name = "dateTimeTSEStart"
        Me.dateTimeTSEStart.Size = New System.Drawing.Size(68, 20)
        Me.dateTimeTSEStart.TabIndex = 14
        '
        'checkBoxUseMotion
        '
        Me.checkBoxUseMotion.AutoSize = True
        Me.checkBoxUseMotion.Location = New System.Drawing.Point(9, 32)
        Me.checkBoxUseMotion.Name = "checkBoxUseMotion"
        Me.checkBoxUseMotion.Size = New System.Drawing.Size(129, 17)
        Me.checkBoxUseMotion.TabIndex = 13
        Me.checkBoxUseMotion.Text = "Use Motion Detection"
        Me.checkBoxUseMotion.UseVisualStyleBackColor = True
        '
        'checkBoxRecompress
        '
        Me.checkBoxRecompress.AutoSize = True
        Me.checkBoxRecompress.Enabled = False
        Me.checkBoxRecompress.Location = New System.Drawing.Point(222, 6)
        Me.checkBoxRecompress.Name = "checkBoxRecompress"
        Me.checkBoxRecompress.Size = New System.Drawing.Size(85, 17)
        Me.checkBoxRecompress.TabIndex = 12
        Me.checkBoxRecompress.Text = "Recompress"
        Me.checkBoxRecompress.UseVisualStyleBackColor = True
        '
        'numericTSEDuration
        '
        Me.numericTSEDuration.DecimalPlaces = 2
        Me.numericTSEDuration.Location = New System.Drawing.Point(223, 56)
        Me.numericTSEDuration.Name = "numericTSEDuration"
        Me.numericTSEDuration.Size = New System.Drawing.Size(54, 20)
        Me.numericTSEDuration.TabIndex = 5
        Me.numericTSEDuration.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'label16
        '
        Me.label16.AutoSize = True
        Me.label16.Location = New System.Drawing.Point(278, 59)
        Me.label16.Name = "label16"
        Me.label16.Size = New System.Drawing.Size(27, 13)
        Me.label16.TabIndex = 11
        Me.label16.Text = "sec."
        '
        'radioButtonASF
        '
        Me.radioButtonASF.AutoSize = True
        Me.radioButtonASF.Location = New System.Drawing.Point(177, 5)
        Me.radioButtonASF.Name = "radioButtonASF"
        Me.radioButtonASF.Size = New System.Drawing.Size(45, 17)
        Me.radioButtonASF.TabIndex = 10
        Me.radioButtonASF.Text = "ASF"
        Me.radioButtonASF.UseVisualStyleBackColor = True
        '
        'radioButtonAVI
        '
        Me.radioButtonAVI.AutoSize = True
        Me.radioButtonAVI.Checked = True
        Me.radioButtonAVI.Location = New System.Drawing.Point(133, 5)
        Me.radioButtonAVI.Name = "radioButtonAVI"
        Me.radioButtonAVI.Size = New System.Drawing.Size(42, 17)
        Me.radioButtonAVI.TabIndex = 9
        Me.radioButtonAVI.TabStop = True
        Me.radioButtonAVI.Text = "AVI"
        Me.radioButtonAVI.UseVisualStyleBackColor = True
        '
        'labelTSERec
        '
        Me.labelTSERec.BackColor = System.Drawing.Color.Black
        Me.labelTSERec.Enabled = False
        Me.labelTSERec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.labelTSERec.ForeColor = System.Drawing.Color.Lime
        Me.labelTSERec.Location = New System.Drawing.Point(9, 83)
        Me.labelTSERec.Name = "labelTSERec"
        Me.labelTSERec.Size = New System.Drawing.Size(290, 15)
        Me.labelTSERec.TabIndex = 4
        Me.labelTSERec.Text = "Recorded: 0000.00 from (0000.00-0000.00)"
        Me.labelTSERec.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'label17
        '
        Me.label17.AutoSize = True
        Me.label17.Location = New System.Drawing.Point(6, 7)
        Me.label17.Name = "label17"
        Me.label17.Size = New System.Drawing.Size(120, 13)
        Me.label17.TabIndex = 8
        Me.label17.Text = "Time-Shifting Recording"
        '
        'label30
        '
        Me.label30.AutoSize = True
        Me.label30.Location = New System.Drawing.Point(172, 59)
        Me.label30.Name = "label30"
        Me.label30.Size = New System.Drawing.Size(50, 13)
        Me.label30.TabIndex = 4
        Me.label30.Text = "Duration:"
        '
        'numericTSEOffset
        '
        Me.numericTSEOffset.DecimalPlaces = 2
        Me.numericTSEOffset.Location = New System.Drawing.Point(47, 56)
        Me.numericTSEOffset.Name = "numericTSEOffset"
        Me.numericTSEOffset.Size = New System.Drawing.Size(54, 20)
        Me.numericTSEOffset.TabIndex = 2
        Me.numericTSEOffset.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'label15
        '
        Me.label15.AutoSize = True
        Me.label15.Location = New System.Drawing.Point(10, 59)
        Me.label15.Name = "label15"
        Me.label15.Size = New System.Drawing.Size(38, 13)
        Me.label15.TabIndex = 1
        Me.label15.Text = "Offset:"
        '
        'buttonTSERec
        '
        Me.buttonTSERec.Location = New System.Drawing.Point(144, 27)
        Me.buttonTSERec.Name = "buttonTSERec"
        Me.buttonTSERec.Size = New System.Drawing.Size(72, 23)
        Me.buttonTSERec.TabIndex = 0
        Me.buttonTSERec.Text = "Record"
        Me.buttonTSERec.UseVisualStyleBackColor = True
        '
        'panelTSE
        '
        Me.panelTSE.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.panelTSE.Controls.Add(Me.checkBoxMemoryOnly)
        Me.panelTSE.Controls.Add(Me.label31)
        Me.panelTSE.Controls.Add(Me.numericMaxSize)
        Me.panelTSE.Controls.Add(Me.label9)
        Me.panelTSE.Controls.Add(Me.numericRate)
        Me.panelTSE.Controls.Add(Me.label7)
        Me.panelTSE.Controls.Add(Me.label12)
        Me.panelTSE.Controls.Add(Me.label10)
        Me.panelTSE.Controls.Add(Me.label6)
        Me.panelTSE.Controls.Add(Me.numericMemory)
        Me.panelTSE.Controls.Add(Me.comboVidCodec)
        Me.panelTSE.Controls.Add(Me.label11)
        Me.panelTSE.Controls.Add(Me.buttonProps)
        Me.panelTSE.Controls.Add(Me.buttonStart)
        Me.panelTSE.Controls.Add(Me.buttonStop)
        Me.panelTSE.Enabled = False
        Me.panelTSE.Location = New System.Drawing.Point(8, 471)
        Me.panelTSE.Name = "panelTSE"
        Me.panelTSE.Size = New System.Drawing.Size(194, 227)
        Me.panelTSE.TabIndex = 77
        '
        'checkBoxMemoryOnly
        '
        Me.checkBoxMemoryOnly.AutoSize = True
        Me.checkBoxMemoryOnly.Location = New System.Drawing.Point(99, 123)
        Me.checkBoxMemoryOnly.Name = "checkBoxMemoryOnly"
        Me.checkBoxMemoryOnly.Size = New System.Drawing.Size(87, 17)
        Me.checkBoxMemoryOnly.TabIndex = 53
        Me.checkBoxMemoryOnly.Text = "Memory Only"
        Me.checkBoxMemoryOnly.UseVisualStyleBackColor = True
        '
        'label31
        '
        Me.label31.AutoSize = True
        Me.label31.Location = New System.Drawing.Point(61, 81)
        Me.label31.Name = "label31"
        Me.label31.Size = New System.Drawing.Size(31, 13)
        Me.label31.TabIndex = 52
        Me.label31.Text = "Kbps"
        '
        'numericRate
        '
        Me.numericRate.Enabled = False
        Me.numericRate.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.numericRate.Location = New System.Drawing.Point(8, 77)
        Me.numericRate.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numericRate.Name = "numericRate"
        Me.numericRate.Size = New System.Drawing.Size(51, 20)
        Me.numericRate.TabIndex = 51
        Me.numericRate.Value = New Decimal(New Integer() {1500, 0, 0, 0})
        '
        'label12
        '
        Me.label12.AutoSize = True
        Me.label12.Location = New System.Drawing.Point(6, 6)
        Me.label12.Name = "label12"
        Me.label12.Size = New System.Drawing.Size(166, 13)
        Me.label12.TabIndex = 50
        Me.label12.Text = "AlnoDex MG TimeShift Object"
        '
        'saveFileTSERec_AVI
        '
        Me.saveFileTSERec_AVI.DefaultExt = "avi"
        Me.saveFileTSERec_AVI.Filter = "AVI Files (*.avi)|*.avi|All Files|*.*"
        '
        'saveFileTSERec_ASF
        '
        Me.saveFileTSERec_ASF.DefaultExt = "asf"
        Me.saveFileTSERec_ASF.Filter = "ASF Files (*.asf)|*.asf;*.wmv|All Files|*.*"
        '
        'openFileProfile
        '
        Me.openFileProfile.Filter = "Windows Media Profiles (*.prx)|*.prx"
        Me.openFileProfile.Title = "Select Windows Media Profile (Cancel for write uncompresses audio)"
        '
        'timerMotion
        '
        Me.timerMotion.Interval = 5000
        '
        'buttonCG
        '
        Me.buttonCG.Enabled = False
        Me.buttonCG.Location = New System.Drawing.Point(817, 675)
        Me.buttonCG.Name = "buttonCG"
        Me.buttonCG.Size = New System.Drawing.Size(111, 23)
        Me.buttonCG.TabIndex = 78
        Me.buttonCG.Text = "CG Config >>"
        Me.buttonCG.UseVisualStyleBackColor = True
        '
        'panel3
        '
        Me.panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.panel3.Controls.Add(Me.label18)
        Me.panel3.Location = New System.Drawing.Point(934, 516)
        Me.panel3.Name = "panel3"
        Me.panel3.Size = New System.Drawing.Size(265, 39)
        Me.panel3.TabIndex = 137
        '
        'label18
        '
        Me.label18.AutoSize = True
        Me.label18.Location = New System.Drawing.Point(5, 5)
        Me.label18.Name = "label18"
        Me.label18.Size = New System.Drawing.Size(106, 26)
        Me.label18.TabIndex = 4
        Me.label18.Text = "Manul CG Controlling" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(advanced)"
        '
        'buttonCGConfig
        '
        Me.buttonCGConfig.Location = New System.Drawing.Point(934, 561)
        Me.buttonCGConfig.Name = "buttonCGConfig"
        Me.buttonCGConfig.Size = New System.Drawing.Size(129, 23)
        Me.buttonCGConfig.TabIndex = 136
        Me.buttonCGConfig.Text = "Show CG Config Panel"
        Me.buttonCGConfig.UseVisualStyleBackColor = True
        '
        'buttonCGShowPP
        '
        Me.buttonCGShowPP.Location = New System.Drawing.Point(1070, 561)
        Me.buttonCGShowPP.Name = "buttonCGShowPP"
        Me.buttonCGShowPP.Size = New System.Drawing.Size(129, 23)
        Me.buttonCGShowPP.TabIndex = 135
        Me.buttonCGShowPP.Text = "Show CG Property Page"
        Me.buttonCGShowPP.UseVisualStyleBackColor = True
        '
        'checkBoxCGDemo
        '
        Me.checkBoxCGDemo.AutoSize = True
        Me.checkBoxCGDemo.Location = New System.Drawing.Point(935, 8)
        Me.checkBoxCGDemo.Name = "checkBoxCGDemo"
        Me.checkBoxCGDemo.Size = New System.Drawing.Size(119, 17)
        Me.checkBoxCGDemo.TabIndex = 134
        Me.checkBoxCGDemo.Text = "Enable Demo mode"
        Me.checkBoxCGDemo.UseVisualStyleBackColor = True
        '
        'panelTemplate
        '
        Me.panelTemplate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.panelTemplate.Controls.Add(Me.labelWarn)
        Me.panelTemplate.Controls.Add(Me.buttonCGLoad)
        Me.panelTemplate.Controls.Add(Me.label19)
        Me.panelTemplate.Controls.Add(Me.numericEnterTime)
        Me.panelTemplate.Controls.Add(Me.label20)
        Me.panelTemplate.Controls.Add(Me.label21)
        Me.panelTemplate.Controls.Add(Me.numericShowTime)
        Me.panelTemplate.Controls.Add(Me.label22)
        Me.panelTemplate.Controls.Add(Me.buttonCGShowBanner)
        Me.panelTemplate.Controls.Add(Me.textBoxBannerContent)
        Me.panelTemplate.Controls.Add(Me.label23)
        Me.panelTemplate.Controls.Add(Me.textBoxBannerTitle)
        Me.panelTemplate.Controls.Add(Me.label24)
        Me.panelTemplate.Controls.Add(Me.label25)
        Me.panelTemplate.Controls.Add(Me.buttonCGBrowseNews)
        Me.panelTemplate.Controls.Add(Me.checkBoxCGNews)
        Me.panelTemplate.Controls.Add(Me.buttonCGBrowseStocks)
        Me.panelTemplate.Controls.Add(Me.buttonCGBrowseWeather)
        Me.panelTemplate.Controls.Add(Me.checkBoxCGStocks)
        Me.panelTemplate.Controls.Add(Me.buttonCGChangeTitle)
        Me.panelTemplate.Controls.Add(Me.textBoxTitle)
        Me.panelTemplate.Controls.Add(Me.checkBoxCGTitle)
        Me.panelTemplate.Controls.Add(Me.checkBoxCGLogo)
        Me.panelTemplate.Controls.Add(Me.panel1)
        Me.panelTemplate.Controls.Add(Me.comboBoxCGDemoFile)
        Me.panelTemplate.Controls.Add(Me.label28)
        Me.panelTemplate.Enabled = False
        Me.panelTemplate.Location = New System.Drawing.Point(934, 27)
        Me.panelTemplate.Name = "panelTemplate"
        Me.panelTemplate.Size = New System.Drawing.Size(265, 450)
        Me.panelTemplate.TabIndex = 133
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
        'label19
        '
        Me.label19.AutoSize = True
        Me.label19.Location = New System.Drawing.Point(213, 99)
        Me.label19.Name = "label19"
        Me.label19.Size = New System.Drawing.Size(47, 13)
        Me.label19.TabIndex = 24
        Me.label19.Text = "seconds"
        '
        'numericEnterTime
        '
        Me.numericEnterTime.DecimalPlaces = 2
        Me.numericEnterTime.Location = New System.Drawing.Point(155, 96)
        Me.numericEnterTime.Name = "numericEnterTime"
        Me.numericEnterTime.Size = New System.Drawing.Size(52, 20)
        Me.numericEnterTime.TabIndex = 23
        Me.numericEnterTime.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'label20
        '
        Me.label20.AutoSize = True
        Me.label20.Location = New System.Drawing.Point(3, 99)
        Me.label20.Name = "label20"
        Me.label20.Size = New System.Drawing.Size(137, 13)
        Me.label20.TabIndex = 22
        Me.label20.Text = "Default Entance / Exit time:"
        '
        'label21
        '
        Me.label21.AutoSize = True
        Me.label21.Location = New System.Drawing.Point(213, 427)
        Me.label21.Name = "label21"
        Me.label21.Size = New System.Drawing.Size(47, 13)
        Me.label21.TabIndex = 21
        Me.label21.Text = "seconds"
        '
        'numericShowTime
        '
        Me.numericShowTime.DecimalPlaces = 1
        Me.numericShowTime.Location = New System.Drawing.Point(155, 424)
        Me.numericShowTime.Name = "numericShowTime"
        Me.numericShowTime.Size = New System.Drawing.Size(52, 20)
        Me.numericShowTime.TabIndex = 20
        Me.numericShowTime.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'label22
        '
        Me.label22.AutoSize = True
        Me.label22.Location = New System.Drawing.Point(131, 427)
        Me.label22.Name = "label22"
        Me.label22.Size = New System.Drawing.Size(19, 13)
        Me.label22.TabIndex = 19
        Me.label22.Text = "for"
        '
        'buttonCGShowBanner
        '
        Me.buttonCGShowBanner.Enabled = False
        Me.buttonCGShowBanner.Location = New System.Drawing.Point(52, 422)
        Me.buttonCGShowBanner.Name = "buttonCGShowBanner"
        Me.buttonCGShowBanner.Size = New System.Drawing.Size(75, 23)
        Me.buttonCGShowBanner.TabIndex = 18
        Me.buttonCGShowBanner.Text = "Show"
        Me.buttonCGShowBanner.UseVisualStyleBackColor = True
        '
        'textBoxBannerContent
        '
        Me.textBoxBannerContent.AcceptsReturn = True
        Me.textBoxBannerContent.Location = New System.Drawing.Point(52, 377)
        Me.textBoxBannerContent.Multiline = True
        Me.textBoxBannerContent.Name = "textBoxBannerContent"
        Me.textBoxBannerContent.Size = New System.Drawing.Size(208, 39)
        Me.textBoxBannerContent.TabIndex = 17
        Me.textBoxBannerContent.Text = "Put new content here..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "... and here ..."
        '
        'label23
        '
        Me.label23.AutoSize = True
        Me.label23.Location = New System.Drawing.Point(3, 380)
        Me.label23.Name = "label23"
        Me.label23.Size = New System.Drawing.Size(47, 13)
        Me.label23.TabIndex = 16
        Me.label23.Text = "Content:"
        '
        'textBoxBannerTitle
        '
        Me.textBoxBannerTitle.Location = New System.Drawing.Point(52, 351)
        Me.textBoxBannerTitle.Name = "textBoxBannerTitle"
        Me.textBoxBannerTitle.Size = New System.Drawing.Size(208, 20)
        Me.textBoxBannerTitle.TabIndex = 15
        Me.textBoxBannerTitle.Text = "Put new title here..."
        '
        'label24
        '
        Me.label24.AutoSize = True
        Me.label24.Location = New System.Drawing.Point(3, 354)
        Me.label24.Name = "label24"
        Me.label24.Size = New System.Drawing.Size(30, 13)
        Me.label24.TabIndex = 14
        Me.label24.Text = "Title:"
        '
        'label25
        '
        Me.label25.AutoSize = True
        Me.label25.Location = New System.Drawing.Point(3, 331)
        Me.label25.Name = "label25"
        Me.label25.Size = New System.Drawing.Size(74, 13)
        Me.label25.TabIndex = 13
        Me.label25.Text = "Name banner:"
        '
        'buttonCGBrowseNews
        '
        Me.buttonCGBrowseNews.Location = New System.Drawing.Point(52, 298)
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
        Me.checkBoxCGNews.Location = New System.Drawing.Point(6, 278)
        Me.checkBoxCGNews.Name = "checkBoxCGNews"
        Me.checkBoxCGNews.Size = New System.Drawing.Size(146, 17)
        Me.checkBoxCGNews.TabIndex = 11
        Me.checkBoxCGNews.Text = "Show news line &&  clocks"
        Me.checkBoxCGNews.UseVisualStyleBackColor = True
        '
        'buttonCGBrowseStocks
        '
        Me.buttonCGBrowseStocks.Location = New System.Drawing.Point(52, 246)
        Me.buttonCGBrowseStocks.Name = "buttonCGBrowseStocks"
        Me.buttonCGBrowseStocks.Size = New System.Drawing.Size(196, 23)
        Me.buttonCGBrowseStocks.TabIndex = 10
        Me.buttonCGBrowseStocks.Text = "Browse for other source for stocks"
        Me.buttonCGBrowseStocks.UseVisualStyleBackColor = True
        '
        'buttonCGBrowseWeather
        '
        Me.buttonCGBrowseWeather.Location = New System.Drawing.Point(52, 217)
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
        Me.checkBoxCGStocks.Location = New System.Drawing.Point(6, 197)
        Me.checkBoxCGStocks.Name = "checkBoxCGStocks"
        Me.checkBoxCGStocks.Size = New System.Drawing.Size(145, 17)
        Me.checkBoxCGStocks.TabIndex = 8
        Me.checkBoxCGStocks.Text = "Show Stocks &&  Weather"
        Me.checkBoxCGStocks.UseVisualStyleBackColor = True
        '
        'buttonCGChangeTitle
        '
        Me.buttonCGChangeTitle.Location = New System.Drawing.Point(204, 165)
        Me.buttonCGChangeTitle.Name = "buttonCGChangeTitle"
        Me.buttonCGChangeTitle.Size = New System.Drawing.Size(56, 23)
        Me.buttonCGChangeTitle.TabIndex = 7
        Me.buttonCGChangeTitle.Text = "Change"
        Me.buttonCGChangeTitle.UseVisualStyleBackColor = True
        '
        'textBoxTitle
        '
        Me.textBoxTitle.Location = New System.Drawing.Point(23, 167)
        Me.textBoxTitle.Name = "textBoxTitle"
        Me.textBoxTitle.Size = New System.Drawing.Size(175, 20)
        Me.textBoxTitle.TabIndex = 6
        Me.textBoxTitle.Text = "Put new title here..."
        '
        'checkBoxCGTitle
        '
        Me.checkBoxCGTitle.AutoSize = True
        Me.checkBoxCGTitle.Enabled = False
        Me.checkBoxCGTitle.Location = New System.Drawing.Point(6, 147)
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
        Me.checkBoxCGLogo.Location = New System.Drawing.Point(6, 124)
        Me.checkBoxCGLogo.Name = "checkBoxCGLogo"
        Me.checkBoxCGLogo.Size = New System.Drawing.Size(80, 17)
        Me.checkBoxCGLogo.TabIndex = 4
        Me.checkBoxCGLogo.Text = "Show Logo"
        Me.checkBoxCGLogo.UseVisualStyleBackColor = True
        '
        'panel1
        '
        Me.panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.panel1.Controls.Add(Me.label26)
        Me.panel1.Controls.Add(Me.label27)
        Me.panel1.Location = New System.Drawing.Point(0, 0)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(265, 42)
        Me.panel1.TabIndex = 3
        '
        'label26
        '
        Me.label26.AutoSize = True
        Me.label26.Location = New System.Drawing.Point(3, 8)
        Me.label26.Name = "label26"
        Me.label26.Size = New System.Drawing.Size(253, 26)
        Me.label26.TabIndex = 4
        Me.label26.Text = "Template based CG controlling:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- use predefined CG Composition for control overlays"
        '
        'label27
        '
        Me.label27.AutoSize = True
        Me.label27.Location = New System.Drawing.Point(7, 8)
        Me.label27.Name = "label27"
        Me.label27.Size = New System.Drawing.Size(253, 26)
        Me.label27.TabIndex = 3
        Me.label27.Text = "Template based CG controlling:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- use predefined CG Composition for control overlays"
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
        'label28
        '
        Me.label28.AutoSize = True
        Me.label28.Location = New System.Drawing.Point(3, 50)
        Me.label28.Name = "label28"
        Me.label28.Size = New System.Drawing.Size(73, 13)
        Me.label28.TabIndex = 0
        Me.label28.Text = "Template File:"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(934, 707)
        Me.Controls.Add(Me.panel3)
        Me.Controls.Add(Me.buttonCGConfig)
        Me.Controls.Add(Me.buttonCGShowPP)
        Me.Controls.Add(Me.checkBoxCGDemo)
        Me.Controls.Add(Me.panelTemplate)
        Me.Controls.Add(Me.buttonCG)
        Me.Controls.Add(Me.panel2)
        Me.Controls.Add(Me.panelTSE)
        Me.Controls.Add(Me.panelRec)
        Me.Controls.Add(Me.panelVD)
        Me.Controls.Add(Me.panelPreview)
        Me.Controls.Add(Me.label4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Broadcast Automation Platform - MGLiveSource with TimeShift Demo"
        Me.panelPreview.ResumeLayout(False)
        Me.panel2.ResumeLayout(False)
        Me.panel2.PerformLayout()
        CType(Me.numericMemory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numericMaxSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackBarTSOffset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelVD.ResumeLayout(False)
        Me.panelVD.PerformLayout()
        CType(Me.numericVirtualOffset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelRec.ResumeLayout(False)
        Me.panelRec.PerformLayout()
        CType(Me.numericTSEDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numericTSEOffset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelTSE.ResumeLayout(False)
        Me.panelTSE.PerformLayout()
        CType(Me.numericRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel3.ResumeLayout(False)
        Me.panel3.PerformLayout()
        Me.panelTemplate.ResumeLayout(False)
        Me.panelTemplate.PerformLayout()
        CType(Me.numericEnterTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numericShowTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel1.ResumeLayout(False)
        Me.panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents comboInput As System.Windows.Forms.ComboBox
    Private label3 As System.Windows.Forms.Label
    Private comboFormatVid As System.Windows.Forms.ComboBox
    Private label1 As System.Windows.Forms.Label
    Private WithEvents comboVidDevice As System.Windows.Forms.ComboBox
    Private label5 As System.Windows.Forms.Label
    Private WithEvents comboAudDevice As System.Windows.Forms.ComboBox
    Private label4 As System.Windows.Forms.Label
    Private label2 As System.Windows.Forms.Label
    Private panelPreview As System.Windows.Forms.Panel
    Private WithEvents buttonClose As System.Windows.Forms.Button
    Private WithEvents buttonInit As System.Windows.Forms.Button
    Private label6 As System.Windows.Forms.Label
    Private numericMaxSize As System.Windows.Forms.NumericUpDown
    Private label7 As System.Windows.Forms.Label
    Private WithEvents comboVidCodec As System.Windows.Forms.ComboBox
    Private WithEvents buttonStart As System.Windows.Forms.Button
    Private WithEvents buttonStop As System.Windows.Forms.Button
    Private labelRec As System.Windows.Forms.Label
    Private colorDialogKey As System.Windows.Forms.ColorDialog
    Private openFileImage As System.Windows.Forms.OpenFileDialog
    Private fontDialogText As System.Windows.Forms.FontDialog
    Private colorDialogText As System.Windows.Forms.ColorDialog
    Private label13 As System.Windows.Forms.Label
    Private comboFormatAud As System.Windows.Forms.ComboBox
    Private label9 As System.Windows.Forms.Label
    Private WithEvents buttonProps As System.Windows.Forms.Button
    Private label10 As System.Windows.Forms.Label
    Private numericMemory As System.Windows.Forms.NumericUpDown
    Private label11 As System.Windows.Forms.Label
    Private WithEvents checkBoxVideo As System.Windows.Forms.CheckBox
    Private saveFileTSE As System.Windows.Forms.SaveFileDialog
    Private WithEvents checkBoxCompressed As System.Windows.Forms.CheckBox
    Private WithEvents checkBoxAudio As System.Windows.Forms.CheckBox
    Private WithEvents trackBarTSOffset As System.Windows.Forms.TrackBar
    Private WithEvents checkBoxRegVirtual As System.Windows.Forms.CheckBox
    Private label8 As System.Windows.Forms.Label
    Private labelTSPos As System.Windows.Forms.Label
    Private panelVD As System.Windows.Forms.Panel
    Private panelRec As System.Windows.Forms.Panel
    Private panelTSE As System.Windows.Forms.Panel
    Private panel2 As System.Windows.Forms.Panel
    Private label14 As System.Windows.Forms.Label
    Private label12 As System.Windows.Forms.Label
    Private label17 As System.Windows.Forms.Label
    Private numericTSEDuration As System.Windows.Forms.NumericUpDown
    Private label30 As System.Windows.Forms.Label
    Private numericTSEOffset As System.Windows.Forms.NumericUpDown
    Private label15 As System.Windows.Forms.Label
    Private WithEvents buttonTSERec As System.Windows.Forms.Button
    Private labelTSERec As System.Windows.Forms.Label
    Private WithEvents timerTSE As System.Windows.Forms.Timer
    Private saveFileTSERec_AVI As System.Windows.Forms.SaveFileDialog
    Private comboAudDevice3 As System.Windows.Forms.ComboBox
    Private comboAudDevice2 As System.Windows.Forms.ComboBox
    Private WithEvents radioButtonASF As System.Windows.Forms.RadioButton
    Private WithEvents radioButtonAVI As System.Windows.Forms.RadioButton
    Private label16 As System.Windows.Forms.Label
    Private saveFileTSERec_ASF As System.Windows.Forms.SaveFileDialog
    Private WithEvents numericRate As System.Windows.Forms.NumericUpDown
    Private label31 As System.Windows.Forms.Label
    Private checkBoxRecompress As System.Windows.Forms.CheckBox
    Private openFileProfile As System.Windows.Forms.OpenFileDialog
    Private label32 As System.Windows.Forms.Label
    Private WithEvents numericVirtualOffset As System.Windows.Forms.NumericUpDown
    Private WithEvents checkBoxUseMotion As System.Windows.Forms.CheckBox
    Private labelMotion As System.Windows.Forms.Label
    Private timerMotion As System.Windows.Forms.Timer
    Private WithEvents checkBoxMemoryOnly As System.Windows.Forms.CheckBox
    Private WithEvents buttonSetOffset As System.Windows.Forms.Button
    Private dateTimeTSEStart As System.Windows.Forms.DateTimePicker
    Private WithEvents checkBoxUseTime As System.Windows.Forms.CheckBox
    Private WithEvents buttonCG As System.Windows.Forms.Button
    Private panel3 As System.Windows.Forms.Panel
    Private label18 As System.Windows.Forms.Label
    Private WithEvents buttonCGConfig As System.Windows.Forms.Button
    Private WithEvents buttonCGShowPP As System.Windows.Forms.Button
    Private WithEvents checkBoxCGDemo As System.Windows.Forms.CheckBox
    Private panelTemplate As System.Windows.Forms.Panel
    Private labelWarn As System.Windows.Forms.Label
    Private WithEvents buttonCGLoad As System.Windows.Forms.Button
    Private label19 As System.Windows.Forms.Label
    Private numericEnterTime As System.Windows.Forms.NumericUpDown
    Private label20 As System.Windows.Forms.Label
    Private label21 As System.Windows.Forms.Label
    Private numericShowTime As System.Windows.Forms.NumericUpDown
    Private label22 As System.Windows.Forms.Label
    Private WithEvents buttonCGShowBanner As System.Windows.Forms.Button
    Private textBoxBannerContent As System.Windows.Forms.TextBox
    Private label23 As System.Windows.Forms.Label
    Private textBoxBannerTitle As System.Windows.Forms.TextBox
    Private label24 As System.Windows.Forms.Label
    Private label25 As System.Windows.Forms.Label
    Private WithEvents buttonCGBrowseNews As System.Windows.Forms.Button
    Private WithEvents checkBoxCGNews As System.Windows.Forms.CheckBox
    Private WithEvents buttonCGBrowseStocks As System.Windows.Forms.Button
    Private WithEvents buttonCGBrowseWeather As System.Windows.Forms.Button
    Private WithEvents checkBoxCGStocks As System.Windows.Forms.CheckBox
    Private WithEvents buttonCGChangeTitle As System.Windows.Forms.Button
    Private textBoxTitle As System.Windows.Forms.TextBox
    Private WithEvents checkBoxCGTitle As System.Windows.Forms.CheckBox
    Private WithEvents checkBoxCGLogo As System.Windows.Forms.CheckBox
    Private panel1 As System.Windows.Forms.Panel
    Private label26 As System.Windows.Forms.Label
    Private label27 As System.Windows.Forms.Label
    Private comboBoxCGDemoFile As System.Windows.Forms.ComboBox
    Private label28 As System.Windows.Forms.Label

End Class
